Imports DAL

' Cut-piece discounts (frmCutPieceDiscount): the slabs are kept in the CutPiece_Discount setting as
' "no,from,to,discount" joined by "|", and read back as grid rows.
Public Class CutPieceDiscountTests

    <Fact>
    Public Sub SlabsAreStoredAndReadBack()
        Assert.True(New CutPieceDiscountDAL().Update("1,0,1.5,20|2,1.5,3,10", -1, 1))
        Dim dtSlabs As DataTable = New CutPieceDiscountDAL().GetAll()
        Assert.Equal(2, dtSlabs.Rows.Count)
        Assert.Equal(1.5, CDbl(dtSlabs.Rows(0)("EndRange")))
        Assert.Equal(10.0, CDbl(dtSlabs.Rows(1)("Discount")))

        Assert.True(New CutPieceDiscountDAL().Update("1,0,2,25", -1, 1))
        Assert.Equal(1, New CutPieceDiscountDAL().GetAll().Rows.Count)
    End Sub

End Class
