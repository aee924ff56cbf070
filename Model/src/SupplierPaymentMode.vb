''' <summary>
''' Names one supplier payment mode by integer ID and display name; SupplierPayments refers to it
''' through its PaymentMode property.
''' </summary>
Public Class SupplierPaymentMode

    Private _ID As Integer
    Private _Name As String

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal Value As Integer)
            _ID = Value
        End Set
    End Property

End Class
