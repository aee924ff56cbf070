''' <summary>
''' Holds one GL account as an Integer ID, a Code string and a Title string, each behind an
''' unchecked read/write property, with no ActivityLog.
''' </summary>
Public Class GLAccount
    Private _ID As Integer
    Private _Code As String
    Private _Title As String

    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    Public Property Code() As String
        Get
            Return _Code
        End Get
        Set(ByVal value As String)
            _Code = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
End Class
