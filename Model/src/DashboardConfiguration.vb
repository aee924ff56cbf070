''' <summary>
''' Holds one dashboard configuration name and value as two strings, plus an untyped ArrayList. The
''' ArrayList stays Nothing until a caller assigns one, so calling Add on it before then throws
''' NullReferenceException.
''' </summary>
Public Class DashboardConfiguration

    Private _ConfigName As String
    Private _ConfigValue As String
    Private _SelectedRecord As ArrayList
    Public Property Config_Name() As String
        Get
            Return _ConfigName
        End Get
        Set(ByVal value As String)
            _ConfigName = value
        End Set
    End Property

    Public Property Config_Value() As String
        Get
            Return _ConfigValue
        End Get
        Set(ByVal value As String)
            _ConfigValue = value
        End Set
    End Property

    Public Property SELECTEDRECORD_ARRAYLIST() As ArrayList
        Get
            Return _SelectedRecord
        End Get
        Set(ByVal value As ArrayList)
            _SelectedRecord = value
        End Set
    End Property
End Class
