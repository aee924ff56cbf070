''' <summary>
''' Holds one invoice's identifier, number and amount, each starting from a set default so that a
''' new instance does not return Nothing for InvoiceNo before a caller assigns it.
''' </summary>
Public Class Invoice
    Private _InvoiceNo As String = String.Empty
    ''' <summary>
    ''' The amount is a Double, so sums over many invoices can pick up small binary rounding
    ''' differences.
    ''' </summary>
    Private _InvoiceAmount As Double = 0
    Private _InvoiceID As Integer = 0

    Public Property InvoiceID() As Integer
        Get
            Return _InvoiceID
        End Get
        Set(ByVal value As Integer)
            _InvoiceID = value
        End Set
    End Property

    Public Property InvoiceAmount() As Double
        Get
            Return _InvoiceAmount
        End Get
        Set(ByVal value As Double)
            _InvoiceAmount = value
        End Set
    End Property

    Public Property InvoiceNo() As String
        Get
            Return _InvoiceNo
        End Get
        Set(ByVal value As String)
            _InvoiceNo = value
        End Set
    End Property

End Class
