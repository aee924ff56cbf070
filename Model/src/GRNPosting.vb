''' <summary>
''' Carries the data for one GRN cost posting: its identifier, when and by whom it was posted, the
''' posting date, the previous posting date and the shop. The class only stores values. Nothing here
''' orders Posting_Date against Last_Posting_Date or fills any field, so callers must set each one.
''' </summary>
Public Class GRNPosting
    Private _GRN_CostPosting_ID As Integer
    ''' <summary>
    ''' Posting_TimeStamp, Posting_Date and Last_Posting_Date are three independent values, and
    ''' setting one never changes another.
    ''' </summary>
    Private _Posting_Timestamp As DateTime
    Private _UserName As String
    Private _Posting_Date As Date
    Private _Last_Posting_Date As Date
    ''' <summary>
    ''' Exposed as Shop_ID rather than ShopID, so the property name differs from its field.
    ''' </summary>
    Private _ShopID As Integer

    Public Property GRN_CostPosting_ID() As Integer
        Get
            Return _GRN_CostPosting_ID
        End Get
        Set(ByVal Value As Integer)
            _GRN_CostPosting_ID = Value
        End Set
    End Property
    Public Property Posting_TimeStamp() As DateTime
        Get
            Return _Posting_Timestamp
        End Get
        Set(ByVal Value As DateTime)
            _Posting_Timestamp = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal Value As String)
            _UserName = Value
        End Set
    End Property
    Public Property Posting_Date() As Date
        Get
            Return _Posting_Date
        End Get
        Set(ByVal Value As Date)
            _Posting_Date = Value
        End Set
    End Property
    Public Property Last_Posting_Date() As Date
        Get
            Return _Last_Posting_Date
        End Get
        Set(ByVal Value As Date)
            _Last_Posting_Date = Value
        End Set
    End Property
    Public Property Shop_ID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal Value As Integer)
            _ShopID = Value
        End Set
    End Property


End Class
