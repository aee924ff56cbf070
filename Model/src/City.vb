''' <summary>
''' A city (tblDefCities) as shops and suppliers refer to it. ActivityLog is created with each
''' instance.
''' </summary>
Public Class City
    Private _CityID As Integer
    Private _CityName As String = String.Empty
    Private _ActivityLog As New ActivityLog

    Public Property CityID() As Integer
        Get
            Return _CityID
        End Get
        Set(ByVal value As Integer)
            _CityID = value
        End Set
    End Property
    Public Property CityName() As String
        Get
            Return _CityName
        End Get
        Set(ByVal value As String)
            _CityName = value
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
