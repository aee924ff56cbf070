''' <summary>
''' Groups a list of average-cost items with an activity log, so both can be passed as one object.
''' </summary>
Public Class AverageCostPriceList
    ''' <summary>
    ''' Starts as an empty list for each instance, so items can be added at once; it is Nothing only
    ''' if a caller assigns Nothing through the setter.
    ''' </summary>
    Private _ListOfItems As New List(Of AverageCostPriceItem)
    Private _ActivityLog As New ActivityLog

    Public Property ListOfItems() As List(Of AverageCostPriceItem)
        Get
            Return _ListOfItems
        End Get
        Set(ByVal value As List(Of AverageCostPriceItem))
            _ListOfItems = value
        End Set
    End Property

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
End Class
