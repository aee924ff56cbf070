''' <summary>
''' Holds one dispatch record as plain data: an identifier, gate pass number, batch number,
''' quantity, date, transaction type and remarks. Every property reads and writes its own private
''' field with no checks or conversions, so whatever a caller stores comes back unchanged.
''' </summary>
Public Class DispatchManagmentModel
    Private _DispatchID As Integer
    Private _GatePassNO As String
    Private _BatchNO As Integer
    Private _Quantity As Integer
    ''' <summary>
    ''' Backs the DispatchDate property. The field and the property have different names, so search
    ''' for DispatchDate when tracing where this value is set.
    ''' </summary>
    Private _Date As Date
    ''' <summary>
    ''' Stored as a bare Integer. No values are defined or checked here, so the meaning of each code
    ''' lives with whoever reads it.
    ''' </summary>
    Private _TransType As Integer
    Private _Remarks As String

    Public Property DispatchID() As Integer
        Get
            Return _DispatchID
        End Get
        Set(ByVal value As Integer)
            _DispatchID = value
        End Set
    End Property

    Public Property GatePassNO() As String
        Get
            Return _GatePassNO
        End Get
        Set(ByVal value As String)
            _GatePassNO = value
        End Set
    End Property

    Public Property BatchNO() As Integer
        Get
            Return _BatchNO
        End Get
        Set(ByVal value As Integer)
            _BatchNO = value
        End Set
    End Property

    Public Property Quantity() As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Integer)
            _Quantity = value
        End Set
    End Property

    Public Property DispatchDate() As Date
        Get
            Return _Date
        End Get
        Set(ByVal value As Date)
            _Date = value
        End Set
    End Property

    Public Property TransType() As Integer
        Get
            Return _TransType
        End Get
        Set(ByVal value As Integer)
            _TransType = value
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
End Class
