''' <summary>
''' Event data holding one string, given to the constructor or set later through the IDs property.
''' </summary>
Public Class IndexEventArgs
    Inherits EventArgs

    Private _Ids As String

    ''' <summary>
    ''' Leaves _Ids as Nothing until IDs is assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Ids As String)
        MyBase.New()
        _Ids = Ids
    End Sub

    Public Property IDs() As String
        Get
            Return _Ids
        End Get
        Set(ByVal Value As String)
            _Ids = Value
        End Set
    End Property

End Class
