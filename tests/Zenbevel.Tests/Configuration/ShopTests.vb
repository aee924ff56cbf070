Imports System.Windows.Forms
Imports DAL
Imports Model

' Shop definition (frmDefShop): the DAL calls its save, check and update make.
Public Class ShopTests

    <Fact>
    Public Sub ShopIsSavedWithItsSettingsAndListed()
        LoadConfiguration()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().IsValidateForSave(objShop))
        Assert.True(New ShopDAL().Add(objShop))
        Assert.True(objShop.ShopID > 0)

        Dim drRows() As DataRow = New ShopDAL().GetAll().Select("[Shop ID] = " & objShop.ShopID)
        Assert.Single(drRows)
        Assert.Equal(objShop.ShopName, drRows(0)("Shop Name").ToString())
        Assert.Equal(objShop.ShopCode, drRows(0)("Shop Code").ToString())
        ' The settings the screen ticks are stored with the shop (here: whole sales allowed).
        Assert.Equal("TRUE", drRows(0)(29).ToString().ToUpper())
    End Sub

    <Fact>
    Public Sub ShopNameCodeAndMembershipCodeAreUnique()
        LoadConfiguration()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().Add(objShop))

        Dim objSameName As Shop = NewShop()
        objSameName.ShopName = objShop.ShopName
        Assert.ThrowsAny(Of Exception)(Function() New ShopDAL().IsValidateForSave(objSameName))

        Dim objSameCode As Shop = NewShop()
        objSameCode.ShopCode = objShop.ShopCode
        Assert.ThrowsAny(Of Exception)(Function() New ShopDAL().IsValidateForSave(objSameCode))

        Dim objSameMemberCode As Shop = NewShop()
        objSameMemberCode.shopMembershipCode = objShop.shopMembershipCode
        Assert.ThrowsAny(Of Exception)(Function() New ShopDAL().IsValidateForSave(objSameMemberCode))

        ' The shop itself may keep its own name and codes when it is updated.
        Assert.True(New ShopDAL().IsValidateForSave(objShop))
    End Sub

    <Fact>
    Public Sub ShopChangesAreUpdated()
        LoadConfiguration()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().Add(objShop))
        objShop.ShopName = Unique("Renamed ")
        objShop.shopPhone1 = "042-111"
        Assert.True(New ShopDAL().Update(objShop))

        Dim drRow As DataRow = New ShopDAL().GetAll().Select("[Shop ID] = " & objShop.ShopID)(0)
        Assert.Equal(objShop.ShopName, drRow("Shop Name").ToString())
        Assert.Equal("042-111", drRow(11).ToString())
    End Sub

    ' The employees tab of the shop screen (frmDefShop): an employee picked in its grid shows the user
    ' it is tied to, and an update keeps that user.
    <Fact>
    Public Sub EmployeeKeepsItsUserWhenUpdated()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().Add(objShop))
        Dim objDAL As New DALReports
        Dim intType As Integer = CInt(objDAL.GetDataTable("INSERT INTO tblDefEmployeeType (field_name, field_code, sort_order) VALUES ('Cashier', 'C', 1) SELECT SCOPE_IDENTITY()").Rows(0)(0))
        Dim intUser As Integer = CInt(objDAL.GetDataTable("INSERT INTO TblSecurityUser (User_name, user_log_id, Shop_id) VALUES ('" & Unique("Till ") & "', 'till', " & objShop.ShopID & ") SELECT SCOPE_IDENTITY()").Rows(0)(0))
        objDAL.GetDataTable("INSERT INTO tblDefShopEmployees (field_name, field_Code, shop_id, employee_type_id, readonly, salary, IsSalesperson, sort_order) VALUES ('Ali', 'E1', " & objShop.ShopID & ", " & intType & ", '" & intUser & "', 1000, 1, 1)")
        ConfigurationScreenTests.SignIn()
        Dim frmShop As New Zenbevel.frmDefShop
        Try
            frmShop.Show()
            Application.DoEvents()
            SelectShop(frmShop, objShop.ShopID)
            Ctl(Of TabControl)(frmShop, "TabShop").SelectedIndex = 1
            Application.DoEvents()
            Dim grdEmployees As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frmShop, "grdShopEmployees")
            grdEmployees.Row = 0
            ConfigurationScreenTests.Click(frmShop, "grdShopEmployees_SelectionChanged")
            Assert.Equal(intUser, CInt(Ctl(Of ComboBox)(frmShop, "cmbUser").SelectedValue))
            frmShop.Update()
        Finally
            frmShop.Dispose()
            objDAL.GetDataTable("DELETE FROM TblSecurityUser WHERE User_id = " & intUser)
        End Try
        Assert.Equal(CStr(intUser), objDAL.GetDataTable("SELECT readonly FROM tblDefShopEmployees WHERE shop_id = " & objShop.ShopID).Rows(0)(0).ToString())
    End Sub

    ' The price-includes-VAT list of the shop screen: a shop updated with the list as it comes keeps
    ' the system's VAT option ("0", what the sale screen reads as such), and a choice made in the list
    ' is stored and shown again when the shop is selected.
    <Fact>
    Public Sub PriceIncludesVATChoiceIsStoredAndShown()
        Dim objShop As Shop = NewShop()
        Assert.True(New ShopDAL().Add(objShop))
        ConfigurationScreenTests.SignIn()
        Dim frmShop As New Zenbevel.frmDefShop
        Try
            frmShop.Show()
            Application.DoEvents()
            Dim ddlVAT As ComboBox = Ctl(Of ComboBox)(frmShop, "ddlPriceIncludesVAT")
            SelectShop(frmShop, objShop.ShopID)
            Assert.Equal("System Setting", ddlVAT.Text)
            frmShop.Update()
            Assert.Equal("0", ShopDAL.GetShopConfigurationValue(objShop.ShopID, "PriceIncludesVAT"))

            SelectShop(frmShop, objShop.ShopID)
            ddlVAT.SelectedIndex = 1
            frmShop.Update()
            Assert.Equal("1", ShopDAL.GetShopConfigurationValue(objShop.ShopID, "PriceIncludesVAT"))
            SelectShop(frmShop, objShop.ShopID)
            Assert.Equal("Price Includes VAT", ddlVAT.Text)
        Finally
            frmShop.Dispose()
        End Try
    End Sub

    Private Shared Sub SelectShop(ByVal frmShop As Zenbevel.frmDefShop, ByVal intShopID As Integer)
        Dim grdShops As Janus.Windows.GridEX.GridEX = Ctl(Of Janus.Windows.GridEX.GridEX)(frmShop, "GrdAllRecords")
        For i As Integer = 0 To grdShops.RowCount - 1
            If CInt(grdShops.GetRow(i).Cells(0).Value) = intShopID Then grdShops.Row = i
        Next
        ConfigurationScreenTests.Click(frmShop, "grdAllRecords_SelectionChanged")
    End Sub

End Class
