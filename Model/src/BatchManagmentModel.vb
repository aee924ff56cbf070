''' <summary>
''' One batch of goods (tblBatchIntro) and, for the bulk import log, the table and time of an
''' import.
''' </summary>
Public Class BatchManagmentModel
    ''' <summary>
    ''' Zero until a caller sets it. Nothing in this class assigns or checks an id.
    ''' </summary>
    Private _BatchId As Integer
    ''' <summary>
    ''' The string fields start as String.Empty, so they read as empty rather than Nothing unless a
    ''' caller assigns Nothing.
    ''' </summary>
    Private _BatchNo As String = String.Empty
    ''' <summary>
    ''' An unset date stays at Date.MinValue, and no separate flag tells whether it was filled in.
    ''' </summary>
    Private _BatchDate As Date
    Private _ShopDes As String = String.Empty
    Private _GrnNo As String = String.Empty
    ''' <summary>
    ''' Weight and TotalQuantity are independent Doubles, and this class never derives one from the
    ''' other.
    ''' </summary>
    Private _Weight As Double
    Private _TotalQuantity As Double
    Private _Remarks As String = String.Empty
    ''' <summary>
    ''' This field and CURRENT_DATE are not linked to BatchId or BatchNo anywhere in this class.
    ''' </summary>
    Private _TableName As String = String.Empty
    Private _CURRENT_DATE As Date

    Public Property BatchId() As Integer
        Get
            Return _BatchId
        End Get
        Set(ByVal value As Integer)
            _BatchId = value
        End Set
    End Property
    Public Property BatchNo() As String
        Get
            Return _BatchNo
        End Get
        Set(ByVal value As String)
            _BatchNo = value
        End Set
    End Property
    Public Property BatchDate() As Date
        Get
            Return _BatchDate
        End Get
        Set(ByVal value As Date)
            _BatchDate = value
        End Set
    End Property
    Public Property ShopDes() As String
        Get
            Return _ShopDes
        End Get
        Set(ByVal value As String)
            _ShopDes = value
        End Set
    End Property
    ''' <summary>
    ''' GrnNo is held as text, so its value passes through unchanged and is never parsed here.
    ''' </summary>
    Public Property GrnNo() As String
        Get
            Return _GrnNo
        End Get
        Set(ByVal value As String)
            _GrnNo = value
        End Set
    End Property
    Public Property Weight() As Double
        Get
            Return _Weight
        End Get
        Set(ByVal value As Double)
            _Weight = value
        End Set
    End Property
    Public Property TotalQuantity() As Double
        Get
            Return _TotalQuantity
        End Get
        Set(ByVal value As Double)
            _TotalQuantity = value
        End Set
    End Property
    Public Property Remarks() As String
        Get
            Return _Remarks
        End Get
        Set(ByVal value As String)
            _Remarks = value
        End Set
    End Property
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property
    ''' <summary>
    ''' This keeps whatever the caller sets and stays at Date.MinValue otherwise. The class never
    ''' fills in the current time itself.
    ''' </summary>
    Public Property CURRENT_DATE() As Date
        Get
            Return _CURRENT_DATE
        End Get
        Set(ByVal value As Date)
            _CURRENT_DATE = value
        End Set
    End Property
End Class
