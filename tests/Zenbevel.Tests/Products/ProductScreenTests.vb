Imports DAL
Imports Model
Imports System.Windows.Forms

' Product screens driven as a user would: a category saved from the category screen, and the product
' pick list of the product code box choosing a product.
Public Class ProductScreenTests

    <Fact>
    Public Sub CategoryIsSavedFromItsScreen()
        ' SignIn turns off save confirmations and starts recording message boxes, so any box shown
        ' during the test is noted and answered.
        ProductForms.SignIn()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        ' The line item is created after SignIn loaded the line item list, so that list is
        ' reloaded to include the new line item.
        Zenbevel.ModUtlGlobalFunctions.AddLineItemListToHashTable()
        Dim strName As String = TestHelpers.Unique("Cat ")
        Using frm As New Zenbevel.frmDefCategory
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItems").SelectedValue = objLineItem.LineItemID
            TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text = strName
            TestHelpers.Ctl(Of TextBox)(frm, "txtCode").Text = TestHelpers.Unique("C")
            Assert.True(frm.Save())
            ' The grid shows the categories of the chosen line item, and this fresh line item has
            ' only the one just saved.
            Assert.Equal(1, TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdAllRecords").RowCount)
        End Using
        ' No message box is expected, so the save raised no warning or error.
        Assert.Empty(ProductForms.Messages)
        Assert.Single(New CategoryDAL().GetAll().Select("[Category Name] = '" & strName & "' AND [Line Item ID] = " & objLineItem.LineItemID))
    End Sub

    <Fact>
    Public Sub CategoryNameTakenInTheLineItemIsRefused()
        ProductForms.SignIn()
        Dim objLineItem As LineItem = ProductData.NewLineItem()
        Zenbevel.ModUtlGlobalFunctions.AddLineItemListToHashTable()
        Dim strName As String = TestHelpers.Unique("Cat ")
        Using frm As New Zenbevel.frmDefCategory
            frm.Show()
            TestHelpers.Ctl(Of ComboBox)(frm, "ddlLineItems").SelectedValue = objLineItem.LineItemID
            ' The same name is saved twice, each time with a new unique code, so only the name can
            ' collide.
            For intTry As Integer = 1 To 2
                TestHelpers.Ctl(Of TextBox)(frm, "txtName").Text = strName
                TestHelpers.Ctl(Of TextBox)(frm, "txtCode").Text = TestHelpers.Unique("C")
                frm.Save()
            Next
        End Using
        ' Only the second save shows a message, and that message is the duplicate-name text.
        Assert.Equal(New String() {Utility.Utility.gstrMsgDuplicateName}, ProductForms.Messages.ToArray())
        ' The name carries a unique suffix, so searching by name across all line items still finds
        ' the single saved category.
        Assert.Single(New CategoryDAL().GetAll().Select("[Category Name] = '" & strName & "'"))
    End Sub

    <Fact>
    Public Sub ProductPickListChoosesTheTypedProduct()
        ' The product is made before SignIn, so it already exists when SignIn loads the product
        ' list.
        Dim objProduct As Product = ProductData.NewProduct(ProductData.NewLineItem(), 45)
        ProductForms.SignIn()
        Dim rowChosen As Janus.Windows.GridEX.GridEXRow = Nothing
        Using frm As New Zenbevel.frmProductCodeHelp
            ' The help key and the key pressed are both set to F1.
            frm.ProductHelpKey = Keys.F1
            frm.WhichKeyPressed = Keys.F1
            ' The handler keeps the grid row the form placed in its Tag and closes the form.
            ' rowChosen stays Nothing if the event never fires.
            AddHandler frm.ProductSelected, Sub(sender As Object, e As EventArgs)
                                                 rowChosen = CType(frm.Tag, Janus.Windows.GridEX.GridEXRow)
                                                 frm.Close()
                                             End Sub
            frm.Show()
            ' The item name is unique, so typing it should filter the grid down to the single row
            ' checked next.
            TestHelpers.Ctl(Of TextBox)(frm, "txtProductName").Text = objProduct.ItemName
            Dim grd As Janus.Windows.GridEX.GridEX = TestHelpers.Ctl(Of Janus.Windows.GridEX.GridEX)(frm, "grdProducts")
            Assert.Equal(1, grd.RowCount)
            grd.Row = 0
            ' Enter is raised through OnKeyDown on the name box, as a real key press would do. The
            ' test expects this to choose the current grid row and raise ProductSelected.
            ProductForms.SendKeyDown(TestHelpers.Ctl(Of TextBox)(frm, "txtProductName"), Keys.Enter)
        End Using
        Assert.NotNull(rowChosen)
        ' The chosen row's cells are read by the product-help column positions, and their product
        ' ID and name must match the product that was typed.
        Assert.Equal(objProduct.ProductID, CInt(rowChosen.Cells(Utility.Utility.EnumProductHelp.ProductID).Value))
        Assert.Equal(objProduct.ItemName, rowChosen.Cells(Utility.Utility.EnumProductHelp.ProductName).Text)
    End Sub

End Class
