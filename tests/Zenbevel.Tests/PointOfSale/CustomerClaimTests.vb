Imports System.Windows.Forms
Imports DAL
Imports Janus.Windows.GridEX
Imports Model

' Customer claims (frmCustomerClaims): a claim saved under the shop's next claim number through
' CustomerClaimsDAL.AddRcords, then dispatched to head office.
Public Class CustomerClaimTests

    <Fact>
    Public Sub ClaimIsNumberedAndDispatchedToHeadOffice()
        PointOfSaleData.LoadConfiguration()
        Dim objDAL As New CustomerClaimsDAL
        Dim objClaim As New CustomerClaimsModel
        objClaim.ShopIDs = CStr(PointOfSaleData.ShopID())
        ' GetLatestERFNo reads the shop from ShopIDs and returns one row whose NewERF is the
        ' number the next claim should take; for example, a result of 7 means this claim is saved
        ' as "7" and the next call must give 8.
        Dim intERF As Integer = CInt(objDAL.GetLatestERFNo(objClaim).Rows(0)("NewERF"))

        Dim objItem As Product = ProductData.NewProduct(ProductData.NewLineItem(), 80)
        Dim objClaimed As New Product
        ' The claimed line carries a product item, the lowest Product_Item_ID of the new product,
        ' in its ProductID, and its Comments become the customer's comment for that item.
        objClaimed.ProductID = CInt(PointOfSaleData.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objItem.ProductID)(0))
        objClaimed.Comments = "Seam open"
        With objClaim
            .ERFNO = CStr(intERF)
            .IssueDate = Date.Today
            .Comments = "Test claim"
            .ProductInfo.Add(objClaimed)
            .ActivityLog.UserID = 1
        End With
        ' Saving the claim is what moves the shop's next claim number on by one.
        Assert.True(objDAL.AddRcords(objClaim))
        Assert.Equal(intERF + 1, CInt(objDAL.GetLatestERFNo(objClaim).Rows(0)("NewERF")))

        ' Dispatch works on one claimed item, whose erf_item_id is found by the shop and the claim
        ' number just saved; the same value is also put in ERFID.
        objClaim.Erf_Item_ID = CInt(PointOfSaleData.Row("SELECT i.erf_item_id FROM tblExchangeRequestItems i INNER JOIN tblExchangeRequests r ON r.erf_id = i.erf_id WHERE r.shop_id = " & objClaim.ShopIDs & " AND r.erf_no = '" & objClaim.ERFNO & "'")(0))
        objClaim.ERFID = objClaim.Erf_Item_ID
        objClaim.ToDate = Date.Today
        Assert.True(objDAL.UpdateStatus_DispatchToHO(objClaim))

        ' Searching with the same model returns only this claim, and its dispatch date is compared
        ' by day only because the stored value may carry a time.
        Dim dtStatus As DataTable = objDAL.GetCustomerClaims(objClaim)
        Assert.Equal(1, dtStatus.Rows.Count)
        Assert.Equal(Date.Today, CDate(dtStatus.Rows(0)("disp_to_ho_date")).Date)
    End Sub

    ' The claims search with the Selected status and a stage ticked finds the shop's claims still at
    ' that stage.
    <Fact>
    Public Sub SelectedStageSearchFindsTheClaimAtThatStage()
        PointOfSaleData.LoadConfiguration()
        Dim objDAL As New CustomerClaimsDAL
        Dim objClaim As New CustomerClaimsModel
        objClaim.ShopIDs = CStr(PointOfSaleData.ShopID())
        Dim intERF As Integer = CInt(objDAL.GetLatestERFNo(objClaim).Rows(0)("NewERF"))

        Dim objItem As Product = ProductData.NewProduct(ProductData.NewLineItem(), 80)
        Dim objClaimed As New Product
        objClaimed.ProductID = CInt(PointOfSaleData.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objItem.ProductID)(0))
        objClaimed.Comments = "Button missing"
        With objClaim
            .ERFNO = CStr(intERF)
            .IssueDate = Date.Today
            .Comments = "Test claim"
            .ProductInfo.Add(objClaimed)
            .ActivityLog.UserID = 1
        End With
        ' This claim is saved but not dispatched, so it is still at one of its first stages.
        Assert.True(objDAL.AddRcords(objClaim))

        Dim objSearch As New CustomerClaimsModel
        With objSearch
            .ShopIDs = objClaim.ShopIDs
            ' With CCFStatus "Selected", SelectedCCF holds the ticked stages as one
            ' comma-separated string, and a claim at any of those stages matches.
            .CCFStatus = "Selected"
            .SelectedCCF = "To be dispatched at HO,To be received at HO"
        End With
        Dim dtFound As DataTable = objDAL.SearchRecords(objSearch)
        ' Other claims of the seeded shop may match as well, so only rows with this claim's number
        ' are counted.
        Assert.Equal(1, dtFound.Select("erf_no = '" & objClaim.ERFNO & "'").Length)
    End Sub

    ' The claims search on the screen, at head office: the claim found by its number is the
    ' selected result row, and the products grid lists its product.
    <Fact>
    Public Sub ClaimFoundOnTheScreenListsItsProducts()
        Dim objClaim As CustomerClaimsModel = NewClaimOfOneProduct("Zip broken")
        Using frm As Zenbevel.frmCustomerClaims = SearchedOnTheScreen(objClaim)
            ' The search narrowed to one claim number yields exactly one result row, which is the
            ' selected one whose products fill the second grid.
            Assert.Equal(1, Ctl(Of GridEX)(frm, "Ui_grdERF").RowCount)
            Dim grdProducts As GridEX = Ctl(Of GridEX)(frm, "Ui_grdErfProducts")
            Assert.Equal(1, grdProducts.RowCount)
            ' The products grid's Customer_comm column shows the comment given to the claimed
            ' item.
            Assert.Equal("Zip broken", grdProducts.GetRow(0).Cells("Customer_comm").Text)
        End Using
    End Sub

    ' The found claim's product opens on the processing page with the claim's number and the
    ' customer's comments.
    <Fact>
    Public Sub FoundClaimOpensOnTheProcessingPage()
        Dim objClaim As CustomerClaimsModel = NewClaimOfOneProduct("Sole loose")
        Using frm As Zenbevel.frmCustomerClaims = SearchedOnTheScreen(objClaim)
            ' ProcessTabPage carries the selected claim's product onto the processing page; a
            ' claim only just added shows the status "Received from Customer".
            frm.ProcessTabPage()
            Assert.Equal(objClaim.ERFNO, Ctl(Of TextBox)(frm, "Ui_lblErfNo").Text)
            Assert.Equal("Sole loose", Ctl(Of TextBox)(frm, "Ui_txtCustomerComm").Text)
            Assert.Equal("Received from Customer", Ctl(Of TextBox)(frm, "Ui_lblStatus").Text)
        End Using
    End Sub

    ''' <summary>A claim of the seeded shop, under a number of its own, for one product.</summary>
    Private Function NewClaimOfOneProduct(ByVal strComments As String) As CustomerClaimsModel
        ' Unlike the other tests, the claim number here comes from TestHelpers.Unique, so
        ' searching from and to that number finds this claim alone.
        PointOfSaleData.LoadConfiguration()
        Dim objClaim As New CustomerClaimsModel
        objClaim.ShopIDs = CStr(PointOfSaleData.ShopID())
        Dim objItem As Product = ProductData.NewProduct(ProductData.NewLineItem(), 80)
        Dim objClaimed As New Product
        objClaimed.ProductID = CInt(PointOfSaleData.Row("SELECT MIN(Product_Item_ID) FROM tblProductItem WHERE Product_ID = " & objItem.ProductID)(0))
        objClaimed.Comments = strComments
        With objClaim
            .ERFNO = TestHelpers.Unique("INV")
            .IssueDate = Date.Today
            .Comments = "Test claim"
            .ProductInfo.Add(objClaimed)
            .ActivityLog.UserID = 1
        End With
        ' AddRcords must succeed before the claim is returned, so every caller starts from a claim
        ' that is stored.
        Assert.True(New CustomerClaimsDAL().AddRcords(objClaim))
        Return objClaim
    End Function

    ''' <summary>
    ''' The screen opened at head office and searched for the claim by its number, at any date and
    ''' stage, in its shop.
    ''' </summary>
    Private Function SearchedOnTheScreen(ByVal objClaim As CustomerClaimsModel) As Zenbevel.frmCustomerClaims
        ' Signing in as admin at the claim's own shop, then loading the message table and the
        ' English language, is what the screen needs before it is shown.
        StockAuditData.SignIn("admin", CInt(objClaim.ShopIDs))
        Zenbevel.ModUtlGlobalFunctions.FillApplicationHashTable()
        Zenbevel.ModUtlGlobalFunctions.SetActiveLanguage(Utility.Utility.EnumLanguagConstants.ENGL_US)
        Dim frm As New Zenbevel.frmCustomerClaims
        frm.Show()
        ' Setting the same number as both ends of the range limits the search to this one claim,
        ' while the other controls leave date and stage open and pick the claim's shop.
        Ctl(Of TextBox)(frm, "Ui_txtERFNoSarchFrom").Text = objClaim.ERFNO
        Ctl(Of TextBox)(frm, "Ui_txtERFNoSearchTo").Text = objClaim.ERFNO
        Ctl(Of CheckBox)(frm, "Ui_chkAllSearch").Checked = True
        Ctl(Of RadioButton)(frm, "Ui_optSelectedCCF").Checked = True
        Ctl(Of Zenbevel.uiListControl)(frm, "ui_lstShops").SelectItemsByIDs(objClaim.ShopIDs)
        Ctl(Of Button)(frm, "Ui_cmdDetailSearch").PerformClick()
        ' The form is returned still open; callers own it and close it with Using.
        Return frm
    End Function

End Class
