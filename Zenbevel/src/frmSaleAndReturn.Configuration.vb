' Reads system-wide and per-shop configuration and applies it to the sale-and-return form.
' SetConfigurationBaseSetting fills mobjConfigVariablesList, sets controls from it, opens OPOS
' devices or falls back to serial port names, and stores the VAT and discount flags in form
' fields. Near its end it calls SetUSerBaseConfiguration, which may fill in and lock the sales
' person while the grid is empty. SetNavigationButtons enables or disables the four record
' navigation buttons together. Device objects, device flags and the cached settings are form
' fields that other parts of the form read.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.ComponentModel.TypeConverter
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports Janus.Windows.GridEX
Imports System.IO
Imports DAL
Imports Model
Imports Utility
Imports System.Threading
Imports System.Data
Imports System.Math
Imports LSRetailPosis.Transaction.DiscountCalculation
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.Runtime.InteropServices
Imports Microsoft.PointOfService
Imports MessageBoxManager
Imports System.IO.Ports
Imports System.Data.Sql


Partial Public Class frmSaleAndReturn
    Inherits System.Windows.Forms.Form
    '*************************************************************************************
    '**  This form used for Sales and Returns Items. 
    '*  Returns can be done without invoice reference.
    '*  Sales can be partial i. e Required number from each ItemCode
    '*  This form manages stock too.
    '**  Different Payment Methods Can Be Accepted.
    '************************************************************************************

#Region "Framework"

#Region "OPOS Variables declarations"

#End Region

#Region "Variable declarations"

    ' All the configuration variables will be comes here. 


    ' All the SI. 

    ' OPOS Variables 

    ' Variables - Shared for other forms also 

#End Region

#Region "Properties"

    'End of Shared variables


#End Region


#End Region


#Region "Procedures/Functions"

#Region "Form Set Configuration"

    ''' <summary>
    ''' Errors from the settings, the database or the controls reach the Catch at the bottom and are
    ''' rethrown to the caller. The only exceptions kept inside this method are those from opening a
    ''' device or loading the banner.
    ''' </summary>
    Public Sub SetConfigurationBaseSetting() Implements IGeneral.SetConfigurationBaseSetting
        ''''''' Summary'''''''''''''''
        ' Read all the configuration from the Database. 
        ' 1. If you need any configuration for button, then write here code.
        ' 2. If you need for gridview then do not put here. 
        ' 3. Always add key while you read value in a collection


        Try
            ' read and set all the configurations. 
            If Not IsNothing(mobjConfigVariablesList) Then
                ' The collection is rebuilt on every call. NameValueCollection.Add appends to a
                ' key that already exists, so reusing it would turn "True" into "True,True" on a
                ' second call and break the CBool and Val reads below.
                mobjConfigVariablesList = Nothing
            End If
            mobjConfigVariablesList = New Collections.Specialized.NameValueCollection

            ' IsEnableQty is also read again near the end straight into the IsEnableQty field.
            ' This collection entry is a string copy.
            mobjConfigVariablesList.Add("IsEnableQty", GetSystemConfigurationValue("IsEnableQty"))

            ' The value must convert to Boolean. A blank or other text makes CBool throw, and the
            ' whole method fails through the outer Catch. When the setting is False, the
            ' DisplayUnitPort key is never added, so reading it returns Nothing.
            If CBool(GetSystemConfigurationValue("IsCustomerDisplay")) = True Then

                mobjConfigVariablesList.Add("DisplayUnitPort", GetSystemConfigurationValue("DisplayUnitPort"))
            End If

            mobjConfigVariablesList.Add("IsShowPictureOnPOS", GetSystemConfigurationValue("IsShowPictureOnPOS"))
            chkShowPicture.Checked = CBool(mobjConfigVariablesList.Item("IsShowPictureOnPOS"))
          
            ' Both branches set mViewableInvoiceCount. They read it from a different setting key
            ' depending on whether this is a replicated shop.
            If gblnIsReplicatedShop Then

                mobjConfigVariablesList.Add("Show Sales Search Button for shops", GetSystemConfigurationValue("Show Sales Search Button for shops"))
                ' btnSearchInvoice is only changed for replicated shops. Otherwise it keeps its
                ' designer visibility.
                btnSearchInvoice.Visible = CBool(mobjConfigVariablesList.Get("Show Sales Search Button for shops"))
                mobjConfigVariablesList.Add("Invoice Navigation For Replecated Shop", GetSystemConfigurationValue("Invoice Navigation For Replecated Shop"))

                ' Prefixing "" turns a missing value into an empty string, which Val reads as 0.
                ' Val also stops at the first non-digit, so "5x" gives 5.
                mViewableInvoiceCount = Val("" & mobjConfigVariablesList.Item("Invoice Navigation For Replecated Shop"))

            Else
                mobjConfigVariablesList.Add("Invoice Navigation On SalesAndReturns", GetSystemConfigurationValue("Invoice Navigation On SalesAndReturns"))
                mViewableInvoiceCount = Val("" & mobjConfigVariablesList.Item("Invoice Navigation On SalesAndReturns"))
            End If

            mobjConfigVariablesList.Add("EnablePrintInvoice", GetSystemConfigurationValue("EnablePrintInvoice"))
            ' A blank value means unchecked. Any other value is converted to Boolean implicitly,
            ' so it must be "True", "False" or a number.
            If IIf(mobjConfigVariablesList.Item("EnablePrintInvoice").Trim = "", False, mobjConfigVariablesList.Item("EnablePrintInvoice")) Then chkPrintInvoice.Checked = True Else chkPrintInvoice.Checked = False

            mobjConfigVariablesList.Add("NoofInvoiceCopies", Utility.Utility.GetSystemConfigurationValue("NoofInvoiceCopies"))
            ' A missing, non-numeric or zero value falls back to two copies. For example, "0"
            ' gives "2" and "3" stays "3".
            If Val("" & mobjConfigVariablesList.Item("NoofInvoiceCopies")) = 0 Then
                txtNoofCopies.Text = "2"
            Else
                txtNoofCopies.Text = Val("" & mobjConfigVariablesList.Item("NoofInvoiceCopies"))
            End If

            mobjConfigVariablesList.Add("Member_Module", GetSystemConfigurationValue("Member_Module"))
            ' The string value is compared with True through implicit conversion, so it must read
            ' as a Boolean. The same holds for the next two settings.
            If mobjConfigVariablesList.Item("Member_Module") = True Then grpCustomerMember.Enabled = True Else grpCustomerMember.Enabled = False

            mobjConfigVariablesList.Add("IsShowSalePerson", Utility.Utility.GetSystemConfigurationValue("IsShowSalePerson"))
            If mobjConfigVariablesList.Item("IsShowSalePerson") = True Then grpSalePerson.Enabled = True Else grpSalePerson.Enabled = False

            mobjConfigVariablesList.Add("IsEnableSpecialDiscount", Utility.Utility.GetSystemConfigurationValue("IsEnableSpecialDiscount"))
            If mobjConfigVariablesList.Item("IsEnableSpecialDiscount") = True Then chkCPDiscount.Enabled = True Else chkCPDiscount.Enabled = False


            ' The loader link appears only when the shop allows wholesale. Tag keeps the same
            ' decision as the text "True" or "False".
            lnkLoader.Visible = ShopDAL.IsWholeSalesAllowed(gObjUserInfo.ShopInfo.ShopID)
            lnkLoader.Tag = lnkLoader.Visible.ToString

            ' Consultant and system users also load IsInvoiceHolding into the collection. Shop
            ' users get the holding group enabled without that key. Any other group type leaves
            ' the group in its current state.
            If gObjUserInfo.GroupInfo.GroupType = EnumGroupTypes.SystemConsultant Or gObjUserInfo.GroupInfo.GroupType = EnumGroupTypes.SystemUser Then
                mobjConfigVariablesList.Add("IsInvoiceHolding", Utility.Utility.GetSystemConfigurationValue("IsInvoiceHolding"))
                grpInvoiceHolding.Enabled = True
            ElseIf gObjUserInfo.GroupInfo.GroupType = EnumGroupTypes.ShopUser Then
                grpInvoiceHolding.Enabled = True
            End If
            optCashCredit.Enabled = True 'Credit Sales

            txtProductCode.txtProductCode.Mask = GetProductCodeMask(False)

            ' The group type is compared with the literal "3" here, rather than with an
            ' EnumGroupTypes member.
            If gObjUserInfo.GroupInfo.GroupType = "3" Then
                txtCustomer.IsShopUser = True
            Else
                txtCustomer.IsShopUser = False
            End If

            ' Employee lookups are limited to the current shop and to sales persons.
            txtEmployeeCode.FilterByShopID = gObjUserInfo.ShopInfo.ShopID
            txtEmployeeCode.ShowSalesPersonOnly = True
            ' This comparison is case-sensitive, unlike the ToUpper checks further down. A value
            ' of "true" hides the checkbox.
            chkCPDiscount.Visible = IIf(GetSystemConfigurationValue("ShowCutPieceDiscount") = "True", True, False)
            ' Only the size and style change. The label keeps its current font family.
            lblNetTotal.Font = New System.Drawing.Font(lblNetTotal.Font.Name, 16, FontStyle.Bold)
            Dim dtbDeviceInfo As DataTable
            ''FOR OPOS CONNECTIVITY 
            dtbDeviceInfo = New DAL.ShopDeviceConfigDAL().GetDeviceInfo(gObjUserInfo.POSCode)


            'Loads Customer Custom
            If GetSystemConfigurationValue("IsCustomerDisplay") = CBool(True).ToString Then
                ' Each "Display" row is opened through OPOS when IsOPOSEnabled is set, using
                ' PortNo as the logical device name. Otherwise it only sets SerialPort1's port
                ' name and, when given, its parity.
                For Each Rw As DataRow In dtbDeviceInfo.Rows
                    If Rw("DeviceType") = "Display" Then
                        If CBool(Rw("IsOPOSEnabled")) = True Then
                            Try
                                strOPOSDisplayDeviceName = Rw("PortNo").ToString
                                ' Passing the form as ISynchronizeInvoke makes the POS for .NET
                                ' device events arrive on the form's UI thread.
                                myExplorer = New PosExplorer(CType(Me, ISynchronizeInvoke))
                                device = myExplorer.GetDevice(DeviceType.LineDisplay, strOPOSDisplayDeviceName)
                                myDisplay = myExplorer.CreateInstance(device)

                                Thread.Sleep(100)
                                ' The device is opened, claimed and enabled only when it is still
                                ' closed. If it is already open, those steps are skipped, yet the
                                ' flag below is still set.
                                If myDisplay.State = ControlState.Closed Then

                                    myDisplay.Open()
                                    If myDisplay.Claimed = False Then
                                        ' Claim waits up to 15000 ms for exclusive access to the
                                        ' display.
                                        myDisplay.Claim(15000)
                                    End If
                                    If myDisplay.DeviceEnabled = False Then
                                        myDisplay.DeviceEnabled = True
                                    End If
                                End If
                                ' The flag is reached only when nothing above threw. If opening
                                ' fails, an error is shown and the flag keeps its earlier value.
                                blnOPOSEnabledDisplay = True
                            Catch ex As Exception
                                ShowErrorMessage("Error occred while connecting pol display device" + vbLf + ex.Message)
                            End Try
                        Else
                            blnOPOSEnabledDisplay = False
                            Me.SerialPort1.PortName = Rw("PortNo").ToString
                            If Rw("Parity").ToString.Length > 0 Then
                                ''ENABLING PARITY IF COM PORT EXISTS FOR SLIPTTING KEYBOARD PORT FROM SCANNER PORT
                                Me.SerialPort1.Parity = CType((System.Enum.Parse(GetType(System.IO.Ports.Parity), Rw("Parity").ToString)), System.IO.Ports.Parity)
                            End If

                        End If

                    End If

                Next

            End If
            ' This loop depends on the same IsCustomerDisplay setting. It opens rows whose
            ' DeviceType is "Scanner" as an OPOS PosPrinter, using PortNo as the logical name.
            If GetSystemConfigurationValue("IsCustomerDisplay") = CBool(True).ToString Then
                For Each Row As DataRow In dtbDeviceInfo.Rows
                    If Row("DeviceType") = "Scanner" Then
                        If CBool(Row("IsOPOSEnabled")) = True Then
                            Try

                                strOPOSPrinterDeviceName = Row("PortNo").ToString
                                myExplorer = New PosExplorer(CType(Me, ISynchronizeInvoke))
                                ' myExplorer and device are shared fields, so they now point at
                                ' the printer and no longer at the display.
                                device = myExplorer.GetDevice(DeviceType.PosPrinter, strOPOSPrinterDeviceName)
                                OposPrinter = myExplorer.CreateInstance(device)

                                Thread.Sleep(100)
                                If OposPrinter.State = ControlState.Closed Then

                                    OposPrinter.Open()
                                    If OposPrinter.Claimed = False Then
                                        OposPrinter.Claim(15000)
                                    End If
                                    If OposPrinter.DeviceEnabled = False Then
                                        OposPrinter.DeviceEnabled = True
                                    End If
                                End If
                                blnOPOSEnabledOposPrinter = True
                            Catch ex As Exception
                                ShowErrorMessage("Error occred while connecting printer device" + vbLf + ex.Message)
                            End Try
                        Else
                            blnOPOSEnabledOposPrinter = False
                            ' This runs after the display loop, so a non-OPOS "Scanner" row
                            ' overwrites any port name that a "Display" row set on SerialPort1.
                            Me.SerialPort1.PortName = Row("PortNo").ToString

                        End If

                    End If

                Next

            End If

            ' Cash drawer setup depends only on IsEnableCashDrawer, not on IsCustomerDisplay.
            If GetSystemConfigurationValue("IsEnableCashDrawer") = CBool(True).ToString Then
                For Each r As DataRow In dtbDeviceInfo.Rows
                    If r("DeviceType") = "Drawer" Then
                        If CBool(r("IsOPOSEnabled")) = True Then
                            Try
                                ' The flag is cleared before the attempt, so a failure anywhere in
                                ' Open, Claim or enabling leaves it False. The display and printer
                                ' flags do not work this way.
                                blnOPOSEnabledCashDrawer = False
                                strOPOSCashDrawerName = r("PortNo").ToString
                                myExplorer = New PosExplorer(CType(Me, ISynchronizeInvoke))
                                Dim info As DeviceInfo = myExplorer.GetDevice(DeviceType.CashDrawer, strOPOSCashDrawerName)
                                myDrawer = myExplorer.CreateInstance(info)
                                myDrawer.Open()
                                ' Unlike the display and printer, the drawer is opened without
                                ' checking its state, and the claim waits only up to 2000 ms.
                                myDrawer.Claim(2000)
                                myDrawer.DeviceEnabled = True
                                blnOPOSEnabledCashDrawer = True


                            Catch ex As Exception
                                ShowErrorMessage("Error occred while connecting cash drawer device" + vbLf + ex.Message)
                            End Try
                        Else
                            blnOPOSEnabledCashDrawer = False
                            ' A non-OPOS drawer uses its own serial port object,
                            ' CashDrawerSerialPort, separate from SerialPort1.
                            Me.CashDrawerSerialPort.PortName = r("PortNo").ToString

                        End If

                    End If

                Next

            End If

            ' The group box's caption is stored here, at configuration time, in
            ' mstrHoldingFrameCaption.
            mstrHoldingFrameCaption = grpInvoiceHolding.Text
            ' Adjustment entry is disabled only when the user has neither the adjustment right nor
            ' the open adjustment right.
            If Not gObjUserInfo.ApplyAdjustment And Not gObjUserInfo.ApplyOpenAdjustment Then
                txtAdjustment.Enabled = False
            End If
            ' set the title picture.
            Dim ImagePath As String
            ' Errors while loading the banner are swallowed, so a bad or locked image file never
            ' stops configuration.
            Try
                ImagePath = Application.StartupPath & "\Images\banner.jpg"
                If System.IO.File.Exists(ImagePath) Then
                    Me.picTitle.SizeMode = PictureBoxSizeMode.StretchImage
                    picTitle.Load(ImagePath)
                    ' After the image loads, picTitle_Paint is detached so that handler no longer
                    ' runs for the picture box.
                    RemoveHandler picTitle.Paint, AddressOf picTitle_Paint
                End If

            Catch ex As Exception
            End Try

            ' Sales person defaults are applied after the device and control setup above.
            SetUSerBaseConfiguration()
            ' The filter keeps only the rows of the cached basic-settings table for the grid
            ' delete button.
            dvForDeleteButon = GetFilterDataFromDataTable(gObjMyAppHashTable.Item(EnumHashTableKeyConstants.BasicSettingForms.ToString), "[Control Type] = 'DataDictionary' AND [Control Name] ='btnGridDelete'", "")
            ''INTEGRATED TOUCH SCREEN PANEL FOR ITEM LOOKUP
            If Utility.Utility.GetSystemConfigurationValue("EnableTouchScreen").ToString.ToUpper <> "TRUE" Then
                ' The three touch-screen panels are shown only when EnableTouchScreen reads "TRUE"
                ' in any letter case.
                FlowLayoutPanel1.Visible = False
                FlowLayoutPanel2.Visible = False
                FlowLayoutPanel4.Visible = False
            Else
                FlowLayoutPanel1.Visible = True
                FlowLayoutPanel2.Visible = True
                FlowLayoutPanel4.Visible = True
            End If
            ' These values are kept in plain form fields. The Boolean ones compare
            ' case-insensitively with "TRUE", and the numeric ones use Val, so non-numeric text
            ' gives 0.
            DefaultSalesUnit = Utility.Utility.GetSystemConfigurationValue("DefultSaleUnit").ToString
            IsEnableQty = IIf(Utility.Utility.GetSystemConfigurationValue("IsEnableQty").ToString.ToUpper = "TRUE", True, False)
            IsCustomerDisplay = IIf(Utility.Utility.GetSystemConfigurationValue("IsCustomerDisplay").ToString.ToUpper = "TRUE", True, False)
            RetailPriceMethodology = Val(Utility.Utility.GetSystemConfigurationValue("RetailPriceMethodology").ToString)
            Distinct_items_in_Sales = IIf(Utility.Utility.GetSystemConfigurationValue("Distinct_items_in_Sales").ToString.ToUpper = "TRUE", True, False)
            TouchType = Val(Utility.Utility.GetSystemConfigurationValue("TouchScreenButton").ToString) '1 for Category 2 for supplier
            ' LoadTouchNotes is called after TouchType has been set.
            LoadTouchNotes()
            ' An empty weight barcode pattern turns off weight barcode scanning. A non-empty
            ' pattern leaves the control's own setting unchanged.
            If Utility.Utility.GetSystemConfigurationValue("weight_barcode_pattern").ToString.Length = 0 Then
                txtProductCode.AllowiWeightBarCodeScanning = False
            End If
            Dim strPriceIncludesVAT As String
            Dim strShopBaseVat As String
            Dim strDiscountFromTagPrice As String
            ' Each shop setting is fetched twice, once to test for Nothing and once to read it. A
            ' missing PriceIncludesVAT counts as "0".
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "PriceIncludesVAT") Is Nothing Then
                strPriceIncludesVAT = "0"
            Else
                strPriceIncludesVAT = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "PriceIncludesVAT").ToString
            End If
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "Customer_Display_Message") Is Nothing Then
                ' With no shop message configured, the pole display text defaults to "WELCOME".
                PoleCustomerDisplay = "WELCOME"
            Else
                PoleCustomerDisplay = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "Customer_Display_Message").ToString
            End If

            ' "0" defers to the system setting isEnablePriceIncludesVAT, and "1" forces
            ' VAT-inclusive prices. Any other value, including "2", gives False.
            If strPriceIncludesVAT = "0" Then
                PriceIncludeVat = IIf(Utility.Utility.GetSystemConfigurationValue("isEnablePriceIncludesVAT").ToString.ToUpper = "TRUE", True, False)
            ElseIf strPriceIncludesVAT = "1" Then
                PriceIncludeVat = True
            Else 'StrPriceIncludesVat = "2"
                PriceIncludeVat = False
            End If
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "isShopBasedVAT") Is Nothing Then
                strShopBaseVat = "False"
            Else
                strShopBaseVat = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "isShopBasedVAT").ToString
            End If
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsDiscountTAGPrice") Is Nothing Then
                strDiscountFromTagPrice = "False"
            Else
                strDiscountFromTagPrice = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsDiscountTAGPrice").ToString
            End If
            ' Only the exact text "True" turns this on. A missing value, "true" or "1" all give
            ' False.
            If strDiscountFromTagPrice = "True" Then
                DiscountFromTagPrice = True
            Else
                DiscountFromTagPrice = False
            End If
            Dim strVatIncludingUnitDiscount As String
            Dim strVatIncludingCustomerDiscount As String
            Dim strVatIncludingMarketingDiscount As String
            Dim strVatIncludingAdjustmentDiscount As String
            ' Each of the four discount flags below follows the same rule. A missing shop value
            ' becomes "False", and only the exact text "True" sets the field.
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractUnitDiscount") Is Nothing Then
                strVatIncludingUnitDiscount = "False"
            Else
                strVatIncludingUnitDiscount = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractUnitDiscount").ToString
            End If

            If strVatIncludingUnitDiscount = "True" Then
                VatIncludingUnitDiscount = True
            Else
                VatIncludingUnitDiscount = False
            End If

            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractCustomerDiscount") Is Nothing Then
                strVatIncludingCustomerDiscount = "False"
            Else
                strVatIncludingCustomerDiscount = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractCustomerDiscount").ToString
            End If

            If strVatIncludingCustomerDiscount = "True" Then
                VatIncludingCustomerDiscount = True
            Else
                VatIncludingCustomerDiscount = False
            End If
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractMarketingDiscount") Is Nothing Then
                strVatIncludingMarketingDiscount = "False"
            Else
                ' This value is not passed through ToString. Assigning it to the String relies on
                ' implicit conversion.
                strVatIncludingMarketingDiscount = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractMarketingDiscount")
            End If

            If strVatIncludingMarketingDiscount = "True" Then
                VatIncludingMarketingDiscount = True
            Else
                VatIncludingMarketingDiscount = False
            End If
            If ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractAdjustmentDiscount") Is Nothing Then
                strVatIncludingAdjustmentDiscount = "False"
            Else
                strVatIncludingAdjustmentDiscount = ShopDAL.GetShopConfigurationValue(gObjUserInfo.ShopInfo.ShopID, "IsSubtractAdjustmentDiscount").ToString
            End If

            If strVatIncludingAdjustmentDiscount = "True" Then
                VatIncludingAdjustmentDiscount = True
            Else
                VatIncludingAdjustmentDiscount = False
            End If
        Catch ex As Exception
            ' Any failure in the steps above is passed to the caller.
            Throw ex
        End Try


    End Sub
    ''' <summary>
    ''' Sales persons are taken from the cached EmpNames table. Rows qualify when [is sales person]
    ''' is '1' and [Read Only] equals the current user's ID. When any row matches and the grid is
    ''' empty, the first row fills the employee field and the field is locked. Otherwise the field
    ''' is enabled and, when the grid is empty, cleared. Errors are shown to the user instead of
    ''' being rethrown.
    ''' </summary>
    Private Sub SetUSerBaseConfiguration()
        ''' ******************************************
        ''' Summary START
        ''' ******************************************
        ' 1. Here u can set the value, if by default need.
        '2 . Here u can set the read only value if needed

        '*****************************************
        ' Summary END'''''''''''

        Try

            Dim dtEMP As New DataTable
            Dim dv As New DataView
            dtEMP = DirectCast(Utility.Utility.gObjMyAppHashTable(EnumHashTableKeyConstants.EmpNames.ToString), DataTable)

            ' Trim removes spaces around the user ID before it is placed in the filter string.
            dtEMP = Utility.Utility.GetFilterDataFromDataTable(dtEMP, "[is sales person]='1' and [Read Only]='" & Trim(gObjUserInfo.UserID) & "'", "").ToTable("Emp")
            ' When several rows match, only the first one is used.
            If dtEMP.Rows.Count > 0 Then ' if only one sales person then set it for and make it readonly
                ' Added the Employee fill code
                If grdSaleReturn.RecordCount = 0 Then
                    txtEmployeeCode.txtEmployeeCode.Text = dtEMP.Rows(0).Item("Shop Employee Code").ToString.Trim
                    ' The ID text must be an integer. Otherwise CType throws, and the Catch below
                    ' shows the message.
                    txtEmployeeCode.EmployeeID = CType(dtEMP.Rows(0).Item("Shop Employee Id").ToString.Trim, Integer)
                    txtEmployeeCode.EmployeeName = dtEMP.Rows(0).Item("Shop Employee Name").ToString.Trim
                    ' The Enter and GetEmployee handlers are called directly, with Nothing as
                    ' event args, so the same lookup runs as when a user types the code.
                    txtEmployeeCode_Enter(txtEmployeeCode, Nothing)
                    txtEmployeeCode_GetEmployee(txtEmployeeCode)
                    ' IsSalesPersonAttached is set to True when the sales person is filled from
                    ' the matched row.
                    IsSalesPersonAttached = True
                    txtEmployeeCode.Enabled = False
                End If
            Else
                txtEmployeeCode.Enabled = True
                ' When no rows match, existing grid lines still keep whatever sales person text is
                ' shown. The fields are cleared only for an empty sale.
                If grdSaleReturn.RecordCount = 0 Then
                    txtEmployeeCode.Text = ""
                    txtEmployeeName.Text = ""
                End If

            End If
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    '*************************************************************************************
    '**  This function used to set enable or disable of navigation buttons.
    '*  First button means.earlier button enable or disable, 
    '*  Last button means.Current button enable or disable
    '*************************************************************************************
    Public Sub SetNavigationButtons(ByVal mode As EnumDataMode, Optional ByVal Condition As String = "") Implements IGeneral.SetNavigationButtons
        Try
            ' The four buttons are enabled only in Navigate or Edit mode, and only while GridEX1
            ' has rows. For example, Edit mode with 10 rows enables them, while any other mode, or
            ' Edit with 0 rows, disables them.
            If (mode = EnumDataMode.Navigate Or mode = EnumDataMode.Edit) And GridEX1.RowCount > 0 Then   ' If form is in View Mode
                btnFirst.Enabled = True
                btnPrevious.Enabled = True
                btnNext.Enabled = True
                btnLast.Enabled = True
            Else
                btnFirst.Enabled = False
                btnPrevious.Enabled = False
                btnNext.Enabled = False
                btnLast.Enabled = False
            End If
        Catch ex As Exception
            ' Errors are passed to the caller, not shown here.
            Throw ex
        End Try
    End Sub
#End Region

#End Region

End Class
