' Resolves a typed, scanned or picked product code into a full product record and hands it to the
' host form through the GetProduct event. The inner masked text box's KeyUp handler drives the
' work. Enter looks the code up in cached product or SKU tables (SetSelectedProductInfo), or in
' weight mode cuts code, quantity and price out of a weight barcode (SetWeightBarcodeProductInfo).
' Configured help keys open a reused lookup dialog, and its choice comes back through
' ProductSelected. These paths fill the same private fields, which the host reads from the public
' properties inside its GetProduct handler. A ProductHelpKey other than Keys.None switches lookups
' from the SKU table to the product table and turns on code padding.
Imports System.ComponentModel
Imports Utility.Utility


Public Class uiCtrlProductCode

    ''' <summary>
    ''' Chooses how Enter is handled in txtProductCode_KeyUp: StandardBarCode does a direct code
    ''' lookup and allows the help keys, while WeightBarCode parses the text with the configured
    ''' weight barcode pattern.
    ''' </summary>
    Public Enum BarCodeStyles As Integer
        StandardBarCode = 0
        WeightBarCode = 1
    End Enum

    ''' <summary>
    ''' Signature of GetProduct; the control passes itself so the handler can read the looked-up
    ''' values from its properties.
    ''' </summary>
    Public Delegate Sub Product(ByVal sender As uiCtrlProductCode)

    ''' <summary>
    ''' Raised from the text box's KeyUp handler, not its KeyDown, after any Enter lookup has
    ''' finished, so host handlers see the updated product fields.
    ''' </summary>
    Public Event KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    ''' <summary>
    ''' One help dialog per control instance, reused for every help key press; settings are pushed
    ''' into it by the property setters below and by ShowHelp before each ShowDialog.
    ''' </summary>
    Dim frm As New frmProductCodeHelp
    ''' <summary>
    ''' Template picker shown by ShowHelp when the selected line item has no template or more than
    ''' one.
    ''' </summary>
    Dim frmTemp As New frmProductTemplateHelp
    ''' <summary>
    ''' The F8 toggle in txtProductCode_KeyUp changes this field directly, bypassing the
    ''' ScanningMode setter, so both places set colour and mask themselves.
    ''' </summary>
    Private _ScanningMode As BarCodeStyles = BarCodeStyles.StandardBarCode
    ''' <summary>
    ''' When True, F8 in the text box toggles between standard and weight scanning.
    ''' </summary>
    Private _AllowiWeightBarCodeScanning As Boolean = False
    Private _ApplyLineItemFilter As Boolean = False
    Private _FilterByLineItemCombo As ComboBox

    ''' <summary>
    ''' Setting the mode also recolours the box as a visual cue (light blue for weight, white for
    ''' standard); only the standard branch touches the mask.
    ''' </summary>
    Public Property ScanningMode() As BarCodeStyles
        Get
            Return _ScanningMode

        End Get
        Set(value As BarCodeStyles)

            If value = BarCodeStyles.WeightBarCode Then
                Me.txtProductCode.BackColor = System.Drawing.Color.LightBlue
            ElseIf value = BarCodeStyles.StandardBarCode Then
                Me.txtProductCode.BackColor = System.Drawing.Color.White
                ' A mask failure is ignored here so that the mode change still takes effect.
                Try
                    Me.txtProductCode.Mask = GetProductCodeMask(False)
                Catch ex As Exception

                End Try
            End If
            _ScanningMode = value
        End Set
    End Property

    Public Property AllowiWeightBarCodeScanning() As Boolean
        Get
            Return _AllowiWeightBarCodeScanning
        End Get
        Set(value As Boolean)
            _AllowiWeightBarCodeScanning = value
        End Set
    End Property
    ''' <summary>
    ''' Kept in step with the help dialog, which receives the same value whenever it is set here.
    ''' </summary>
    Public Property ApplyLineItemFilter() As Boolean
        Get
            Return _ApplyLineItemFilter
        End Get
        Set(value As Boolean)
            _ApplyLineItemFilter = value
            frm.ApplyLineItemFilter = value
        End Set
    End Property
    ''' <summary>
    ''' The combo whose selected line item drives template lookups and padding rules in ShowHelp,
    ''' SetSelectedProductInfo and ProductSelected; it is also forwarded to the help dialog.
    ''' </summary>
    Public Property FilterByLineItemCombo() As Windows.Forms.ComboBox
        Get
            Return _FilterByLineItemCombo
        End Get
        Set(value As Windows.Forms.ComboBox)
            _FilterByLineItemCombo = value
            frm.FilterByLineItemCombo = value
        End Set
    End Property
    Dim _Text As String = String.Empty
    ''' <summary>
    ''' Holds the last resolved code separately from the text box; txtProductCode_Validating
    ''' compares the two to skip a repeated lookup. Setting it writes both, while lookups assign
    ''' _Text directly and leave the box alone.
    ''' </summary>
    Public Shadows Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
            txtProductCode.Text = value
        End Set
    End Property

    Dim _EditMask As String = String.Empty
    ''' <summary>
    ''' Writes straight into the text box's Mask; later lookups replace the mask with
    ''' GetProductCodeMask or an empty string.
    ''' </summary>
    Public Property EditMask() As String
        Get
            Return _EditMask
        End Get
        Set(ByVal value As String)
            _EditMask = value
            txtProductCode.Mask = value
        End Set
    End Property

    Dim _Tag As String = String.Empty
    ''' <summary>
    ''' Shadows the control's Tag with a string and copies it onto the inner text box.
    ''' </summary>
    Public Shadows Property Tag() As String
        Get
            Return _Tag
        End Get
        Set(ByVal value As String)
            _Tag = value
            txtProductCode.Tag = value
        End Set
    End Property

    ''' <summary>
    ''' Keys.None here means SKU mode: lookups go to the SKU table and no zero-padding is applied.
    ''' Any other key selects the product table.
    ''' </summary>
    Private _ProductHelpKey As Keys = Keys.None
    Public Property ProductHelpKey() As Keys
        Get
            Return _ProductHelpKey
        End Get
        Set(ByVal value As Keys)
            _ProductHelpKey = value
            frm.ProductHelpKey = value
        End Set
    End Property

    Private _SKUHelpKeyWithPackQty As Keys
    Public Property SKUHelpKeyWithPackQty() As Keys
        Get
            Return _SKUHelpKeyWithPackQty
        End Get
        Set(ByVal value As Keys)
            _SKUHelpKeyWithPackQty = value
            frm.SKUHelpKeyWithPackQty = value
        End Set
    End Property

    Private _SKUHelpKey As Keys
    Public Property SKUHelpKey() As Keys
        Get
            Return _SKUHelpKey
        End Get
        Set(ByVal value As Keys)
            _SKUHelpKey = value
            frm.SKUHelpKey = value
        End Set
    End Property

    Private _SKUShopWiseHelpKey As Keys
    Public Property SKUShopWiseHelpKey() As Keys
        Get
            Return _SKUShopWiseHelpKey
        End Get
        Set(ByVal value As Keys)
            _SKUShopWiseHelpKey = value
            frm.SKUShopWiseHelpKey = value
        End Set
    End Property

    Private _SKUShopWiseHelpKeyWithQty As Keys
    Public Property SKUShopWiseHelpKeyWithQty() As Keys
        Get
            Return _SKUShopWiseHelpKeyWithQty
        End Get
        Set(ByVal value As Keys)
            _SKUShopWiseHelpKeyWithQty = value
            frm.SKUShopWiseHelpKeyWithQty = value
        End Set
    End Property

    Dim _Stock As Double = 0
    Public Property Stock() As Double
        Get
            Return _Stock
        End Get
        Set(ByVal value As Double)
            _Stock = value
        End Set
    End Property

    Dim _CostPrice As Double = 0
    Public Property CostPrice() As Double
        Get
            Return _CostPrice
        End Get
        Set(ByVal value As Double)
            _CostPrice = value
        End Set
    End Property

    Dim _Price As Double = 0
    Public Property Price() As Double
        Get
            Return _Price
        End Get
        Set(ByVal value As Double)
            _Price = value
        End Set
    End Property

    Dim _CombinitionName As String = String.Empty
    Public Property CombinitionName() As String
        Get
            Return _CombinitionName
        End Get
        Set(ByVal value As String)
            _CombinitionName = value
        End Set
    End Property

    Dim _CombinitionCode As String = String.Empty
    Public Property CombinitionCode() As String
        Get
            Return _CombinitionCode
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Dim _SizeName As String = String.Empty
    Public Property SizeName() As String
        Get
            Return _SizeName
        End Get
        Set(ByVal value As String)
            _SizeName = value
        End Set
    End Property

    Dim _SizeCode As String = String.Empty
    Public Property SizeCode() As String
        Get
            Return _SizeCode
        End Get
        Set(ByVal value As String)
            _SizeCode = value
        End Set
    End Property

    Dim _LineItemName As String = String.Empty
    Public Property LineItemName() As String
        Get
            Return _LineItemName
        End Get
        Set(ByVal value As String)
            _LineItemName = value
        End Set
    End Property

    Dim _ProductName As String = String.Empty
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(ByVal value As String)
            _ProductName = value
        End Set
    End Property

    Dim _ProductCode As String = String.Empty
    Public Property ProductCode() As String
        Get
            Return _ProductCode
        End Get
        Set(ByVal value As String)
            _ProductCode = value
        End Set
    End Property

    Dim _ProductCombinitionID As Integer = 0
    Public Property ProductCombinitionID() As Integer
        Get
            Return _ProductCombinitionID
        End Get
        Set(ByVal value As Integer)
            _ProductCombinitionID = value
        End Set
    End Property

    Dim _CombinitionID As Integer = 0
    Public Property CombinitionID() As Integer
        Get
            Return _CombinitionID
        End Get
        Set(ByVal value As Integer)
            _CombinitionID = value
        End Set
    End Property

    Dim _SizeID As Integer = 0
    Public Property SizeID() As Integer
        Get
            Return _SizeID
        End Get
        Set(ByVal value As Integer)
            _SizeID = value
        End Set
    End Property

    Dim _ProductID As Integer = 0
    Public Property ProductID() As Integer
        Get
            Return _ProductID
        End Get
        Set(ByVal value As Integer)
            _ProductID = value
        End Set
    End Property

    Dim _ProductItemID As Integer = 0
    Public Property ProductItemID() As Integer
        Get
            Return _ProductItemID
        End Get
        Set(ByVal value As Integer)
            _ProductItemID = value
        End Set
    End Property

    Dim _LineItemID As Integer = 0
    Public Property LineItemID() As Integer
        Get
            Return _LineItemID
        End Get
        Set(ByVal value As Integer)
            _LineItemID = value
        End Set
    End Property

    Dim _VAT As Double = 0
    Public Property VAT() As Double
        Get
            Return _VAT
        End Get
        Set(ByVal value As Double)
            _VAT = value
        End Set
    End Property

    Dim _IsNewRecord As Boolean = False
    Public Property IsNewRecord() As Boolean
        Get
            Return _IsNewRecord
        End Get
        Set(ByVal value As Boolean)
            _IsNewRecord = value
        End Set
    End Property

    Dim _AllowHold As Boolean = False
    Public Property AllowHold() As Boolean
        Get
            Return _AllowHold
        End Get
        Set(ByVal value As Boolean)
            _AllowHold = value
        End Set
    End Property

    Dim _ClearAfterSelection As Boolean = True
    Public Property ClearAfterSelection() As Boolean
        Get
            Return _ClearAfterSelection
        End Get
        Set(ByVal value As Boolean)
            _ClearAfterSelection = value
        End Set
    End Property

    Dim _NewMode As Boolean = False
    Public Property NewMode() As Boolean
        Get
            Return _NewMode
        End Get
        Set(ByVal value As Boolean)
            _NewMode = value
        End Set
    End Property

    Dim _OtherCode As String
    Public ReadOnly Property OtherCode() As String
        Get
            Return _OtherCode
        End Get
    End Property

    Dim _IsUserDefine As Boolean = False
    Public ReadOnly Property IsUserDefine() As Boolean
        Get
            Return _IsUserDefine
        End Get
    End Property

    ''' <summary>
    ''' Quantity of the last pick or scan: the help dialog's quantity, or the weight barcode's
    ''' quantity when that is non-zero.
    ''' </summary>
    Dim _Qty As Double
    Public ReadOnly Property Qty() As Double
        Get
            Return _Qty
        End Get
    End Property

    ''' <summary>
    ''' When True, focus returns to the text box after a code that was not found.
    ''' </summary>
    Dim _KeepFocus As Boolean = True
    Public Property KeepFocus() As Boolean
        Get
            Return _KeepFocus
        End Get
        Set(ByVal value As Boolean)
            _KeepFocus = value
        End Set
    End Property

    ''' <summary>
    ''' Copied back from the help dialog after a pick and sent to it again on the next ShowHelp, so
    ''' the dialog can start from the previous choice.
    ''' </summary>
    Dim _LastSelectedSKUID As Long = 0
    Public ReadOnly Property LastSelectedSKUID() As Long
        Get
            Return _LastSelectedSKUID
        End Get
    End Property


    Dim _CustomerBarCodeEnabled As Boolean = False
    Public Property CustomerBarCodeEnabled() As Boolean
        Get
            Return _CustomerBarCodeEnabled
        End Get
        Set(ByVal value As Boolean)
            _CustomerBarCodeEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to the help dialog just before it is shown; it cannot be read back.
    ''' </summary>
    Dim _WhereCriteria As String = ""
    Public WriteOnly Property WhereCriteria() As String
        Set(ByVal value As String)
            _WhereCriteria = value
        End Set
    End Property

    Private _ProductTemplateKey As Keys
    Public Property ProductTemplateKey() As Keys
        Get
            Return _ProductTemplateKey
        End Get
        Set(ByVal value As Keys)
            _ProductTemplateKey = value
        End Set
    End Property

    ''' <summary>
    ''' Key sent to the help dialog as its LastKeyPressed; ShowHelp updates it on every product-help
    ''' press.
    ''' </summary>
    Private _LastKeyPressed As Keys
    Public Property LastKeyPressed() As Keys
        Get
            Return _LastKeyPressed
        End Get
        Set(ByVal value As Keys)
            _LastKeyPressed = value
        End Set
    End Property

    ''' <summary>
    ''' Last line item text seen in the filter combo; a change marks the help dialog's
    ''' SelectedLineItemChanged.
    ''' </summary>
    Dim _LastSelectedLineItem As String
    Public Property LastSelectedLineItem() As String
        Get
            Return _LastSelectedLineItem
        End Get
        Set(ByVal value As String)
            _LastSelectedLineItem = value
        End Set
    End Property

    Dim _SessionQty As Double = 0
    Public Property SessionQty() As Double
        Get
            Return _SessionQty
        End Get
        Set(ByVal value As Double)
            _SessionQty = value
        End Set
    End Property
    Dim _UsingForSessions As Boolean = False
    Public Property UsingForSessions() As Boolean
        Get
            Return _UsingForSessions
        End Get
        Set(ByVal value As Boolean)
            _UsingForSessions = value
        End Set
    End Property
    ''' <summary>
    ''' Set by ShowHelp to the help key that opened the dialog and reset to Keys.None once that
    ''' press has been handled.
    ''' </summary>
    Dim _WhichKeyPressed As Keys
    Public Property WhichKeyPressed() As Keys
        Get
            Return _WhichKeyPressed
        End Get
        Set(ByVal value As Keys)
            _WhichKeyPressed = value
        End Set
    End Property

    Dim _VatValue As Double = 0
    Public Property VatValue() As Double
        Get
            Return _VatValue
        End Get
        Set(ByVal value As Double)
            _VatValue = value
        End Set
    End Property

    Dim _VatType As String = String.Empty
    Public Property VatType() As String
        Get
            Return _VatType
        End Get
        Set(ByVal value As String)
            _VatType = value
        End Set
    End Property

    Private _ProductHelpKeyWithAllLineItems As Keys = Keys.None
    Public Property ProductHelpKeyWithAllLineItems() As Keys
        Get
            Return _ProductHelpKeyWithAllLineItems
        End Get
        Set(ByVal value As Keys)
            _ProductHelpKeyWithAllLineItems = value
            frm.ProductHelpKeyWithAllLineItems = value
        End Set
    End Property

    
    ''' <summary>
    ''' Opens the help that matches the pressed key and ignores keys that match none of the
    ''' configured help keys. The template key generates or picks a new product number. The other
    ''' keys show the modal lookup dialog, whose choice arrives in ProductSelected while the dialog
    ''' is still open.
    ''' </summary>
    Private Sub ShowHelp(ByVal PressedKey As System.Windows.Forms.Keys)
        ' The dialog is told about a line item change only when the combo text differs from the
        ' last one seen, so it can refresh its list on the next show.
        If Not IsNothing(_FilterByLineItemCombo) Then
            If _LastSelectedLineItem = _FilterByLineItemCombo.Text Then
            Else
                _LastSelectedLineItem = _FilterByLineItemCombo.Text
                frm.SelectedLineItemChanged = True
            End If
        End If
        ' With the template key, the mask is chosen from the line item's template row: its "With
        ' Size color" flag picks the size/colour mask, and when no template row exists the
        ' size/colour mask is used.
        If PressedKey = SKUHelpKeyWithPackQty Or _
                PressedKey = ProductHelpKey Or _
                PressedKey = SKUHelpKey Or _
                PressedKey = SKUShopWiseHelpKey Or _
                PressedKey = SKUShopWiseHelpKeyWithQty Or _
                PressedKey = ProductTemplateKey Or _
                PressedKey = ProductHelpKeyWithAllLineItems Then
            frm.WhichKeyPressed = PressedKey
            Me.WhichKeyPressed = PressedKey
            frm.LastSelectedSKUID = _LastSelectedSKUID
            frm.WhereCriteria = _WhereCriteria
            frm.ShowInTaskbar = False
            If PressedKey = ProductTemplateKey Then
                Dim ChkTemplatedefined As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblProductTemplate.ToString), "[Line Item ID] = " & _FilterByLineItemCombo.SelectedValue, "")
                If ChkTemplatedefined.Count > 0 Then
                    If CType(ChkTemplatedefined.ToTable.Rows(0)("With Size color"), Boolean) Then
                        Me.txtProductCode.Mask = GetProductCodeMask(True)
                    Else
                        Me.txtProductCode.Mask = GetProductCodeMask(False)
                    End If
                Else
                    Me.txtProductCode.Mask = GetProductCodeMask(True)
                End If
                ' When the line item has exactly one code template, the next product number is
                ' generated at once without showing the picker. Text is set as well as the box so
                ' that Validating sees a match and skips the lookup.
                Dim TemplateCnt As Integer = New DAL.ProductDAL().GetProductCodeTemplateCount(Val("" & _FilterByLineItemCombo.SelectedValue))
                If TemplateCnt = 1 Then
                    Dim strTemplateCode As String
                    strTemplateCode = New DAL.ProductDAL().GetProductCodeTemplateCode(_FilterByLineItemCombo.SelectedValue)
                    Dim strProductNumber As String
                    strProductNumber = New DAL.ProductDAL().GetNextProductNo(strTemplateCode)
                    Me.txtProductCode.Text = strProductNumber
                    Text = strProductNumber
                    RaiseEvent GetProduct(Me)
                Else
                    ' With zero or several templates the picker is shown. A Nothing Tag after it
                    ' closes means nothing was chosen, so no number is generated and GetProduct is
                    ' not raised.
                    frmTemp.FilterByLineItemCombo = _FilterByLineItemCombo
                    frmTemp.ShowDialog()
                    Application.DoEvents()
                    If Not frmTemp.Tag Is Nothing Then
                        ' Grid cell 2 of the chosen template row holds the template code passed to
                        ' GetNextProductNo, and cell 1 holds the line item ID.
                        _ProductCode = DirectCast(frmTemp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(2).Text
                        _LineItemID = Val("" & DirectCast(frmTemp.Tag, Janus.Windows.GridEX.GridEXRow).Cells(1).Text)
                        Dim ProductN As String
                        ProductN = New DAL.ProductDAL().GetNextProductNo(_ProductCode)
                        Me.txtProductCode.Text = ProductN
                        Text = ProductN
                        RaiseEvent GetProduct(Me)
                    End If

                End If
            Else
                ' WhichKeyPressed was set to PressedKey a few lines above, so with AllowHold the
                ' dialog receives the current key. Without it, the dialog receives the key saved
                ' on the previous press.
                If AllowHold = True Then
                    _LastKeyPressed = WhichKeyPressed
                End If
                frm.LastKeyPressed = _LastKeyPressed

                ' Saved so the next press can pass it to the dialog as the previous key.
                _LastKeyPressed = PressedKey


                ' The dialog object is reused, so the handler is removed before it is added to
                ' keep exactly one subscription; otherwise each press would add another and
                ' ProductSelected would run several times per pick.
                RemoveHandler frm.ProductSelected, AddressOf ProductSelected
                AddHandler frm.ProductSelected, AddressOf ProductSelected
                frm.ShowDialog()
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the code in the text box and, when it is found, copies the row's columns 0–22 into
    ''' the fields and raises GetProduct. Afterwards it resets the box's text and mask for the next
    ''' entry. Any exception, including one from a missing template row or a code longer than the
    ''' configured length, is reported as an error message.
    ''' </summary>
    Private Sub SetSelectedProductInfo()
        Try
            Dim dtAllProducts As New DataTable
            Dim dvProducts As New DataView

            If IsDBNull(txtProductCode.Text) Then Exit Sub
            ' Hyphens and whitespace are ignored in the empty test. An empty entry ends the lookup
            ' unless this is a new record, in which case it goes on to be reported to the host as
            ' a new code.
            If txtProductCode.Text.Replace("-", "").Trim = "" And _IsNewRecord = False Then Exit Sub

            Dim filter As String = ""
            Dim isSizeColorActive As Boolean

            ' In product mode, spaces are removed and the code is left-padded with zeros to
            ' product_code_length when the line item uses size/colour or when variable-length
            ' codes are off. For example, with length 8, "1234" becomes "00001234". A longer entry
            ' makes the zero count negative, and New String throws.
            If Not Me.ProductHelpKey = Keys.None Then

                txtProductCode.Text = txtProductCode.Text.Replace(" ", "").Trim

                If Not IsNothing(_FilterByLineItemCombo) Then
                    Dim ChkTemplatedefined As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblProductTemplate.ToString), "[Line Item ID] = " & _FilterByLineItemCombo.SelectedValue, "")
                    isSizeColorActive = CType(ChkTemplatedefined.ToTable.Rows(0)("With Size color"), Boolean)
                    ChkTemplatedefined = Nothing
                    If isSizeColorActive Then
                        txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - txtProductCode.Text.Trim.Length) & txtProductCode.Text
                    ElseIf Not CBool(GetSystemConfigurationValue("variable_length_code")) Then
                        txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - txtProductCode.Text.Trim.Length) & txtProductCode.Text
                    End If
                End If
            End If
            ' The typed text goes straight into a DataView filter expression, so a single quote in
            ' it breaks the filter and ends in the catch below.
            filter = String.Format("[Product Code] = '{0}'", txtProductCode.Text)

            If Not Me.ProductHelpKey = Keys.None Then
                dtAllProducts = gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblAllProducts.ToString)
            Else
                dtAllProducts = gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblAllSKU.ToString)
            End If

            dvProducts = GetFilterDataFromDataTable(dtAllProducts, filter, "")

            ' A missing or unreadable setting counts as disabled, so the extra customer-code
            ' search below is skipped.
            Try
                _CustomerBarCodeEnabled = CBool(GetSystemConfigurationValue("IsCutomerOldBarcodeEnabled"))
            Catch ex As Exception
                _CustomerBarCodeEnabled = False
            End Try
            ' Falls back to matching the customer's own barcode only when the product code itself
            ' found nothing.
            If _CustomerBarCodeEnabled AndAlso dvProducts.Count = 0 Then
                Dim filter2 As String = String.Format("[Customer SKU Code] = '{0}'", txtProductCode.Text)
                dvProducts = GetFilterDataFromDataTable(dtAllProducts, filter2, "")
            End If

            If dvProducts.Count = 0 Then
                ' An existing record reports the unknown code and clears it. A new record instead
                ' passes the typed code to the host through Text and GetProduct, leaving the ID
                ' fields as they were.
                If _IsNewRecord = False Then
                    ModUtlGlobalFunctions.ShowInformationMessage(ModUtlGlobalFunctions.GetMessageString("gMsgInvalidProductDef") & vbCrLf & _
                    "Product [  " + txtProductCode.Text + " ] not Found for Following Reasons" & vbCrLf & vbCrLf & _
                    "1. Product not Defined." & vbCrLf & vbCrLf & _
                    " 2. Product Retail's Price not Defined." & vbCrLf & vbCrLf & _
                    "3. Product Retail's Price not Defined in given Date " & vbCrLf & vbCrLf & _
                    "4. Product Size and Color not Defined.")
                    txtProductCode.Text = ""
                Else
                    Text = txtProductCode.Text
                    RaiseEvent GetProduct(Me)
                End If
                If _KeepFocus Then txtProductCode.Focus()
            Else
                ' Column positions are fixed: 0 line item ID, 1–5 the
                ' item/product/size/combination IDs, 6 code, 7 name, 8–12 names and codes, 13
                ' price, 14 cost, 15 stock, 16 VAT, 17 other code, 18 user-defined flag, 21 VAT
                ' value, 22 VAT type.
                _Text = "" & dvProducts.Item(0).Item(6)
                _LineItemID = Val("" & dvProducts.Item(0).Item(0))
                _ProductItemID = Val("" & Convert.ToInt32(Val("" & dvProducts.Item(0).Item(1))))
                _ProductID = Val("" & dvProducts.Item(0).Item(2))
                _SizeID = Val("" & dvProducts.Item(0).Item(3))
                _CombinitionID = Val("" & dvProducts.Item(0).Item(4))
                _ProductCombinitionID = Val("" & dvProducts.Item(0).Item(5))
                _ProductCode = _Text
                _ProductName = dvProducts.Item(0).Item(7)
                _LineItemName = dvProducts.Item(0).Item(8).ToString
                _SizeCode = dvProducts.Item(0).Item(9).ToString
                _SizeName = dvProducts.Item(0).Item(10).ToString
                _CombinitionCode = dvProducts.Item(0).Item(11).ToString
                _CombinitionName = dvProducts.Item(0).Item(12).ToString
                _Price = Val("" & dvProducts.Item(0).Item(13))
                _CostPrice = Val("" & dvProducts.Item(0).Item(14))
                _Stock = Val("" & dvProducts.Item(0).Item(15))
                _VAT = Val("" & dvProducts.Item(0).Item(16))
                _OtherCode = dvProducts.Item(0).Item(17)
                ' An empty user-defined column counts as False; otherwise the column value is
                ' converted to Boolean.
                _IsUserDefine = IIf("" & dvProducts.Item(0).Item(18) = "", False, dvProducts.Item(0).Item(18))
                ' The help dialog's quantity is used, with 1 when it is zero or not numeric.
                _Qty = IIf(Val(frm.Qty) = 0, 1, frm.Qty)
                _VatType = dvProducts.Item(0).Item(22)
                ' A VAT value that does not parse leaves _VatValue at 0.
                Double.TryParse(dvProducts.Item(0).Item(21).ToString, _VatValue)


                ' The Validating handler is detached while host handlers run, so focus changes
                ' they make do not start a second lookup. Finally re-attaches it even when a
                ' handler throws.
                RemoveHandler Me.txtProductCode.Validating, AddressOf Me.txtProductCode_Validating
                Try
                    RaiseEvent GetProduct(Me)
                Finally
                    AddHandler Me.txtProductCode.Validating, AddressOf Me.txtProductCode_Validating
                End Try
            End If
            ' The mask is cleared before the text is reset and re-padded below, then rebuilt from
            ' the same size/colour rule used before the lookup.
            Me.txtProductCode.Mask = ""
            If Me._IsNewRecord = False Then
                Me.txtProductCode.Text = ""
            End If
            isSizeColorActive = False
            If Not Me.ProductHelpKey = Keys.None Then
                Me.txtProductCode.Text = Me.txtProductCode.Text.Replace(" ", "").Trim
                If Not IsNothing(_FilterByLineItemCombo) Then
                    Dim ChkTemplatedefined As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblProductTemplate.ToString), "[Line Item ID] = " & _FilterByLineItemCombo.SelectedValue, "")
                    isSizeColorActive = CType(ChkTemplatedefined.ToTable.Rows(0)("With Size color"), Boolean)
                    ChkTemplatedefined = Nothing
                    If isSizeColorActive Then
                        Me.txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - Me.txtProductCode.Text.Trim.Length) & Me.txtProductCode.Text
                    ElseIf Not CBool(GetSystemConfigurationValue("variable_length_code")) Then
                        Me.txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - Me.txtProductCode.Text.Trim.Length) & Me.txtProductCode.Text
                    End If
                End If
            End If
            ' Mono's MaskedTextBox drops its text when the mask changes (.NET keeps it), so the code
            ' is put back after the mask is set.
            Dim strCode As String = Me.txtProductCode.Text
            ' A mask is applied in product mode, or in SKU mode when at least one of SKUHelpKey
            ' and SKUShopWiseHelpKey is set; otherwise the box keeps the empty mask.
            If Not Me.ProductHelpKey = Keys.None Then
                Me.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(isSizeColorActive)
            ElseIf Not (Me.SKUHelpKey = Keys.None And Me.SKUShopWiseHelpKey = Keys.None) Then
                Me.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(isSizeColorActive)
            End If
            Me.txtProductCode.Text = strCode
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The pattern is "|"-separated: product number length, code positions, quantity positions,
    ''' price positions, quantity divider. Each position is "start-end", 1-based and inclusive, and
    ''' an empty part means that part is absent. Example: pattern "13|1-7|8-12||1000" on
    ''' "2001234005004" gives code "2001234" and quantity 500/1000 = 0.5.
    ''' </summary>
    Private Sub SetWeightBarcodeProductInfo(CompletedScannedBarCode As String)
        Try
            Dim PrductBarcodeString As String = GetSystemConfigurationValue("weight_barcode_pattern")
            Dim PrductBarcodeStringarr = Split(PrductBarcodeString, "|")

            Dim ProductNoLength As Integer = CInt(PrductBarcodeStringarr(0))
            Dim ProductCodePart As String = PrductBarcodeStringarr(1)
            Dim QuantityPart As String = PrductBarcodeStringarr(2)
            Dim PricePart As String = PrductBarcodeStringarr(3)
            Dim ProductCodePosition() As String = Nothing
            Dim QuantityPosition() As String = Nothing
            Dim PricePosition() As String = Nothing
            If ProductCodePart.Length > 0 Then
                ProductCodePosition = Split(ProductCodePart, "-")
            End If
            If QuantityPart.Length > 0 Then
                QuantityPosition = Split(QuantityPart, "-")
            End If
            If PricePart.Length > 0 Then
                PricePosition = Split(PricePart, "-")
            End If
            Dim Price As Double = 0
            Dim Qty As Double = 0
            Dim Divider As Double = 1
            ' A divider of zero or a non-numeric divider counts as 1, so the quantity is never
            ' divided by zero.
            Divider = IIf(Val(PrductBarcodeStringarr(4).ToString) = 0, 1, Val(PrductBarcodeStringarr(4).ToString))
            Dim ProductCode As String
            ' The code part is required; with an empty code position the array is Nothing,
            ' indexing fails, and the catch reports the error.
            ProductCode = Mid(CompletedScannedBarCode, Val(ProductCodePosition(0)), Val(ProductCodePosition(1)) - Val(ProductCodePosition(0)) + 1)

            If Not QuantityPosition Is Nothing Then
                Qty = Val(Mid(CompletedScannedBarCode, Val(QuantityPosition(0)), Val(QuantityPosition(1)) - Val(QuantityPosition(0)) + 1))
                Qty = Qty / Divider
            End If
            If Not PricePosition Is Nothing Then
                ' The price is used as read, without the divider.
                Price = Val(Mid(CompletedScannedBarCode, Val(PricePosition(0)), Val(PricePosition(1)) - Val(PricePosition(0)) + 1))

            End If

            Dim dtAllProducts As New DataTable
            Dim dvProducts As New DataView

            ' These exit checks read the text box, not the parameter; both carry the scanned text
            ' when called from KeyUp.
            If IsDBNull(txtProductCode.Text) Then Exit Sub
            If txtProductCode.Text.Replace("-", "").Trim = "" And _IsNewRecord = False Then Exit Sub

            Dim filter As String = ""

            filter = String.Format("[Product Code] = '{0}'", ProductCode)

            If Not Me.ProductHelpKey = Keys.None Then
                dtAllProducts = gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblAllProducts.ToString)
            Else
                dtAllProducts = gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblAllSKU.ToString)
            End If

            dvProducts = GetFilterDataFromDataTable(dtAllProducts, filter, "")

            If dvProducts.Count > 0 Then
                _Text = "" & dvProducts.Item(0).Item(6)
                _LineItemID = Val("" & dvProducts.Item(0).Item(0))
                _ProductItemID = Val("" & Convert.ToInt32(Val("" & dvProducts.Item(0).Item(1))))
                _ProductID = Val("" & dvProducts.Item(0).Item(2))
                _SizeID = Val("" & dvProducts.Item(0).Item(3))
                _CombinitionID = Val("" & dvProducts.Item(0).Item(4))
                _ProductCombinitionID = Val("" & dvProducts.Item(0).Item(5))
                _ProductCode = _Text
                _ProductName = dvProducts.Item(0).Item(7)
                _LineItemName = dvProducts.Item(0).Item(8).ToString
                _SizeCode = dvProducts.Item(0).Item(9).ToString
                _SizeName = dvProducts.Item(0).Item(10).ToString
                _CombinitionCode = dvProducts.Item(0).Item(11).ToString
                _CombinitionName = dvProducts.Item(0).Item(12).ToString
                _Price = Val("" & dvProducts.Item(0).Item(13))
                _CostPrice = Val("" & dvProducts.Item(0).Item(14))
                _Stock = Val("" & dvProducts.Item(0).Item(15))
                _VAT = Val("" & dvProducts.Item(0).Item(16))
                _OtherCode = dvProducts.Item(0).Item(17)
                _IsUserDefine = IIf("" & dvProducts.Item(0).Item(18) = "", False, dvProducts.Item(0).Item(18))
                ' The dialog's quantity and the table price are the defaults; a non-zero quantity
                ' or price from the barcode replaces them.
                _Qty = frm.Qty
                If Val(Price) <> 0 Then
                    _Price = Val(Price)
                End If

                If Val(Qty) <> 0 Then
                    _Qty = Val(Qty)
                End If
                RaiseEvent GetProduct(Me)
            End If

            ' The box is cleared whether or not the code matched, and no message is shown for an
            ' unknown weight code.
            Me.txtProductCode.Text = ""


        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raised after every successful lookup, scan or pick, and for an unknown code when IsNewRecord
    ''' is True; the host reads the product through the properties.
    ''' </summary>
    Event GetProduct As Product

    ''' <summary>
    ''' Selecting the whole text on click and on focus lets the next scan or typed code replace the
    ''' old one.
    ''' </summary>
    Private Sub txtProductCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductCode.Click
        Try
            txtProductCode.SelectAll()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtProductCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductCode.GotFocus
        Try
            txtProductCode.SelectAll()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' In standard mode, characters with codes 9 through 44 are dropped by setting KeyChar to null.
    ''' Codes 8 and below (including backspace) and 45 and above pass through, so the later range
    ''' tests never change the outcome. Weight mode accepts every character.
    ''' </summary>
    Private Sub txtProductCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProductCode.KeyPress
        Try
            If _ScanningMode = BarCodeStyles.WeightBarCode Then
                Exit Sub
            End If
            If _ScanningMode = BarCodeStyles.StandardBarCode Then
                If Asc(e.KeyChar) >= 45 Then GoTo execute
                If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then GoTo execute
                If Asc(e.KeyChar) >= 64 And Asc(e.KeyChar) <= 90 Then GoTo execute
                If Asc(e.KeyChar) >= 47 And Asc(e.KeyChar) <= 58 Then GoTo execute
                If Asc(e.KeyChar) <= 8 Then GoTo execute
                e.KeyChar = ChrW(0)
            End If
execute:
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' F8 toggles the scanning mode when weight scanning is allowed. Enter runs the lookup for the
    ''' current mode. Any other key is re-raised as KeyDown and, in standard mode, checked against
    ''' the help keys.
    ''' </summary>
    Private Sub txtProductCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProductCode.KeyUp
        Try
            If _AllowiWeightBarCodeScanning AndAlso e.KeyCode = Keys.F8 Then
                Dim PrductBarcodeString As String = GetSystemConfigurationValue("weight_barcode_pattern")
                Dim PrductBarcodeStringarr = Split(PrductBarcodeString, "|")

                ' In weight mode the mask becomes ProductNoLength "&" characters, one required
                ' character per barcode position.
                Dim ProductNoLength As Integer = CInt(PrductBarcodeStringarr(0))
                If _ScanningMode = BarCodeStyles.StandardBarCode Then
                    _ScanningMode = BarCodeStyles.WeightBarCode
                    txtProductCode.BackColor = Color.LightBlue
                    txtProductCode.Mask = "" & New String("&", ProductNoLength)
                ElseIf _ScanningMode = BarCodeStyles.WeightBarCode Then
                    _ScanningMode = BarCodeStyles.StandardBarCode
                    txtProductCode.BackColor = Color.White
                    txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(False)
                End If
                Exit Sub
            ElseIf e.KeyCode = Keys.Enter Then
                If _ScanningMode = BarCodeStyles.StandardBarCode Then
                    SetSelectedProductInfo()
                    Me.txtProductCode.SelectAll()
                    RaiseEvent KeyDown(sender, e)
                    Exit Sub
                ElseIf _ScanningMode = BarCodeStyles.WeightBarCode Then
                    Dim PrductBarcodeString As String = GetSystemConfigurationValue("weight_barcode_pattern")
                    Dim PrductBarcodeStringarr = Split(PrductBarcodeString, "|")

                    Dim ProductNoLength As Integer = CInt(PrductBarcodeStringarr(0))
                    ' In weight mode, an entry whose length differs from the configured barcode
                    ' length can be treated as an ordinary code when Defualt_Scanning_Mode is 1.
                    ' For example, "1234" against a length of 13 is replayed as F8 and Enter. An
                    ' empty entry or one of the right length is parsed as a weight barcode.
                    If Me.txtProductCode.Text.Trim.Length > 0 And Not ProductNoLength = Me.txtProductCode.Text.Trim.Length Then
                        If GetSystemConfigurationValue("Defualt_Scanning_Mode") = 1 Then
                            ' The replayed F8 switches back to standard mode while
                            ' AllowiWeightBarCodeScanning is on, and otherwise the mode is set
                            ' directly. The replayed Enter then takes the standard lookup branch.
                            ' Both set the mask, which under Mono drops the text, so the code is
                            ' put back after.
                            Dim strCode As String = Me.txtProductCode.Text
                            Dim key As KeyEventArgs = New KeyEventArgs(Keys.F8)
                            ' When the replayed F8 switched the mode, the ScanningMode setter is
                            ' skipped; when weight scanning is not allowed, F8 does nothing and
                            ' the setter switches the mode.
                            txtProductCode_KeyUp(txtProductCode, key)
                            key = Nothing
                            If _ScanningMode = BarCodeStyles.WeightBarCode Then
                                ScanningMode = BarCodeStyles.StandardBarCode
                            End If
                            Me.txtProductCode.Text = strCode
                            Dim key2 As KeyEventArgs = New KeyEventArgs(Keys.Enter)
                            txtProductCode_KeyUp(txtProductCode, key2)
                            key2 = Nothing

                        Else
                            SetWeightBarcodeProductInfo(txtProductCode.Text)
                            Me.txtProductCode.SelectAll()
                            RaiseEvent KeyDown(sender, e)
                            Exit Sub
                        End If
                    Else
                        SetWeightBarcodeProductInfo(txtProductCode.Text)
                        Me.txtProductCode.SelectAll()
                        RaiseEvent KeyDown(sender, e)
                        Exit Sub
                    End If
                End If
            End If

            ' Keys other than F8 and Enter reach this point, or a weight-mode Enter whose fallback
            ' was replayed. The replayed Enter also ran ShowHelp with Keys.Enter, which opens help
            ' only if Enter is set as a help key.
            RaiseEvent KeyDown(sender, e)
            If _ScanningMode = BarCodeStyles.StandardBarCode Then
                ShowHelp(e.KeyCode)
                _WhichKeyPressed = Keys.None
            End If
        Catch ex As Exception
            ' On any error the control returns to standard mode and replays Enter so the entry
            ' gets a normal lookup before the message is shown. If that replay fails again, the
            ' handler runs once more.
            _ScanningMode = BarCodeStyles.StandardBarCode
            Dim key As New KeyEventArgs(Keys.Enter)
            txtProductCode_KeyUp(txtProductCode, key)
            key = Nothing
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the user control exactly as tall as its text box.
    ''' </summary>
    Private Sub txtProductCode_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductCode.Resize
        Me.Height = txtProductCode.Size.Height
    End Sub

    Private Sub txtProductCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProductCode.Validated

    End Sub

    ''' <summary>
    ''' Runs the lookup when focus leaves the box, unless the text already equals the last resolved
    ''' code. That check stops a code already handled by Enter or a pick from being looked up again.
    ''' </summary>
    Public Sub txtProductCode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProductCode.Validating
        Try

            If Me.Text.Trim.Length > 0 And Me.Text.Trim = txtProductCode.Text.Trim Then
                Exit Sub
            End If
            SetSelectedProductInfo()
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The button opens product help in product mode and SKU help otherwise; if that key is
    ''' Keys.None, ShowHelp opens nothing.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Try
            If Not Me.ProductHelpKey = Keys.None Then
                ShowHelp(Me._ProductHelpKey)
            Else
                ShowHelp(Me._SKUHelpKey)
            End If
            _WhichKeyPressed = Keys.None
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles a pick in the help dialog. frm.Tag holds the chosen grid row, whose cells follow the
    ''' same 0–22 column order as the cached tables. After GetProduct runs, the dialog is reset for
    ''' another pick and closed unless AllowHold is set. A Nothing Tag means the dialog is being
    ''' left without a choice: the box is reset and the dialog closed.
    ''' </summary>
    Private Sub ProductSelected(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not frm.Tag Is Nothing Then
                ' The mask is cleared first so the chosen code is not cut or reshaped by the
                ' current mask.
                txtProductCode.Mask = ""

                txtProductCode.Text = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(6).Text
                _Text = txtProductCode.Text
                _LineItemID = Val("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(0).Text)
                _ProductItemID = Val("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(1).Text)
                _ProductID = Val("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(2).Text)
                _SizeID = Val("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(3).Text)
                _CombinitionID = Val("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(4).Text)
                _ProductCombinitionID = Val("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(5).Text)
                _ProductCode = txtProductCode.Text
                _ProductName = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(7).Text
                _LineItemName = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(8).Text
                _SizeCode = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(9).Text
                _SizeName = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(10).Text
                _CombinitionCode = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(11).Text
                _CombinitionName = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(12).Text
                ' Grid text may carry thousands separators, and Val stops at the first comma:
                ' "1,250.00" would read as 1, so commas are removed first.
                _Price = Val(Replace("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(13).Text, ",", ""))
                _CostPrice = Val(Replace("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(14).Text, ",", ""))
                _Stock = Val(Replace("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(15).Text, ",", ""))
                _VAT = Val(Replace("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(16).Text, ",", ""))
                _OtherCode = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(17).Text
                _IsUserDefine = IIf("" & DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(18).Text = "", False, DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(18).Text)
                _Qty = frm.Qty
                _LastSelectedSKUID = frm.LastSelectedSKUID
                ' When the VAT cells are missing or not numeric, the defaults are 0 and "Value".
                Try
                    _VatValue = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(21).Text
                    _VatType = DirectCast(frm.Tag, Janus.Windows.GridEX.GridEXRow).Cells(22).Text
                Catch ex As Exception
                    _VatValue = 0
                    _VatType = "Value"
                End Try
                RaiseEvent GetProduct(Me)
                ' With ClearAfterSelection off, the chosen code stays in the box; the padding and
                ' mask steps below then apply to it.
                If ClearAfterSelection Then
                    txtProductCode.Mask = ""
                    txtProductCode.Text = ""
                End If
                Dim isSizeColorActive2 As Boolean = False
                If Not Me.ProductHelpKey = Keys.None Then
                    Me.txtProductCode.Text = Me.txtProductCode.Text.Replace(" ", "").Trim
                    If Not IsNothing(_FilterByLineItemCombo) Then
                        Dim ChkTemplatedefined As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblProductTemplate.ToString), "[Line Item ID] = " & _FilterByLineItemCombo.SelectedValue, "")
                        isSizeColorActive2 = CType(ChkTemplatedefined.ToTable.Rows(0)("With Size color"), Boolean)
                        ChkTemplatedefined = Nothing
                        If isSizeColorActive2 Then
                            Me.txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - Me.txtProductCode.Text.Trim.Length) & Me.txtProductCode.Text
                        ElseIf Not CBool(GetSystemConfigurationValue("variable_length_code")) Then
                            Me.txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - Me.txtProductCode.Text.Trim.Length) & Me.txtProductCode.Text
                        End If
                    End If
                End If
                ' The chosen code is put back after the mask is set (Mono's MaskedTextBox drops it).
                Dim strChosenCode As String = Me.txtProductCode.Text
                If Not Me.ProductHelpKey = Keys.None Then
                    Me.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(isSizeColorActive2)
                ElseIf Not (Me.SKUHelpKey = Keys.None And Me.SKUShopWiseHelpKey = Keys.None) Then
                    Me.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(isSizeColorActive2)
                End If
                Me.txtProductCode.Text = strChosenCode
            Else
                ' No row was chosen, so the box is reset to an empty masked entry and the dialog
                ' closed, and the hold and focus steps below are skipped.
                If ClearAfterSelection Then
                    txtProductCode.Mask = ""
                    txtProductCode.Text = ""
                End If

                Dim isSizeColorActive As Boolean = False
                If Not Me.ProductHelpKey = Keys.None Then
                    Me.txtProductCode.Text = Me.txtProductCode.Text.Replace(" ", "").Trim
                    If Not IsNothing(_FilterByLineItemCombo) Then
                        Dim ChkTemplatedefined As DataView = GetFilterDataFromDataTable(gObjMyAppHashTable(Utility.Utility.EnumHashTableKeyConstants.tblProductTemplate.ToString), "[Line Item ID] = " & _FilterByLineItemCombo.SelectedValue, "")
                        isSizeColorActive = CType(ChkTemplatedefined.ToTable.Rows(0)("With Size color"), Boolean)
                        ChkTemplatedefined = Nothing
                        If isSizeColorActive Then
                            Me.txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - Me.txtProductCode.Text.Trim.Length) & Me.txtProductCode.Text
                        ElseIf Not CBool(GetSystemConfigurationValue("variable_length_code")) Then
                            Me.txtProductCode.Text = New String("0", CInt(GetSystemConfigurationValue("product_code_length")) - Me.txtProductCode.Text.Trim.Length) & Me.txtProductCode.Text
                        End If
                    End If
                End If


                ' The chosen code is put back after the mask is set (Mono's MaskedTextBox drops it).
                Dim strChosenCode As String = Me.txtProductCode.Text
                If Not Me.ProductHelpKey = Keys.None Then
                    Me.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(isSizeColorActive)
                ElseIf Not (Me.SKUHelpKey = Keys.None And Me.SKUShopWiseHelpKey = Keys.None) Then
                    Me.txtProductCode.Mask = ModUtlGlobalFunctions.GetProductCodeMask(isSizeColorActive)
                End If
                Me.txtProductCode.Text = strChosenCode

                frm.Close()
                Exit Sub
            End If

            ' Cleared so the next pick is not mistaken for this one.
            frm.Tag = Nothing

            ' Product_Help_Option "2" puts the dialog's cursor on the name search; "1" and any
            ' other value use the code search.
            If GetSystemConfigurationValue("Product_Help_Option") = "1" Then
                frm.txtProductCode.Focus()
            ElseIf GetSystemConfigurationValue("Product_Help_Option") = "2" Then
                frm.txtProductName.Focus()
            Else
                frm.txtProductCode.Focus()
            End If

            ' The quantity resets to 1 with as many decimals as gintQtyRound; for example, 2 gives
            ' "1.00" and 0 gives "1".
            frm.txtQty.Text = "1" & IIf(Utility.Utility.gintQtyRound = 0, "", "." & New String("0", Utility.Utility.gintQtyRound))

            ' With AllowHold the dialog stays open, so several products can be picked one after
            ' another, each raising GetProduct.
            If _AllowHold = False Then
                frm.Close()
            End If
        Catch ex As Exception
            ' The Tag is cleared on failure as well, so a bad row is not processed again.
            frm.Tag = Nothing
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    
End Class
