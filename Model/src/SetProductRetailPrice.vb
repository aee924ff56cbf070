''' <summary>
''' Holds one retail price for a product item over a start and end date, along with an ActivityLog.
''' It has no constructor, so ActivityLog stays Nothing until assigned.
''' </summary>
Public Class SetProductRetailPrice
    ''' <summary>
    ''' These explicit zeros match the defaults the language already gives these fields.
    ''' </summary>
    Private _PriceID As Integer = 0
    Private _Price As Double = 0.0
    ''' <summary>
    ''' The dates read Date.MinValue until set, and the class does not check that EndDate is on or
    ''' after StartDate.
    ''' </summary>
    Private _StartDate As Date
    Private _EndDate As Date
    Private _ProductItemID As Integer = 0
    Private _ActivityLog As ActivityLog

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property ProductItemID() As Integer
        Get
            Return _ProductItemID
        End Get
        Set(ByVal value As Integer)
            _ProductItemID = value
        End Set
    End Property

    Public Property EndDate() As Date
        Get
            Return _EndDate
        End Get
        Set(ByVal value As Date)
            _EndDate = value
        End Set
    End Property

    Public Property StartDate() As Date
        Get
            Return _StartDate
        End Get
        Set(ByVal value As Date)
            _StartDate = value
        End Set
    End Property

    Public Property Price() As Double
        Get
            Return _Price
        End Get
        Set(ByVal value As Double)
            _Price = value
        End Set
    End Property

    Public Property PriceID() As Integer
        Get
            Return _PriceID
        End Get
        Set(ByVal value As Integer)
            _PriceID = value
        End Set
    End Property
End Class
