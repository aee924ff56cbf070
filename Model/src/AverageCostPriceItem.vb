''' <summary>
''' Pairs an item identifier with a cost price, both stored as Int32 but read and written as text.
''' Each set converts the string, so "12.5" stores 12, and non-numeric text throws.
''' </summary>
Public Class AverageCostPriceItem
    Private _ItemID As Int32
    Private _ItemCostPrice As Int32

    Public Property ItemCostPrice() As String
        Get
            Return _ItemCostPrice
        End Get
        Set(value As String)
            _ItemCostPrice = value
        End Set
    End Property

    Public Property ItemID() As String
        Get
            Return _ItemID
        End Get
        Set(value As String)
            _ItemID = value
        End Set
    End Property
End Class
