''' <summary>
''' Server, database and login values held together. Nothing is validated, and each string stays
''' Nothing until set.
''' </summary>
Public Class SearchProduct


#Region "Fields"
    ''' <summary>
    ''' The four fields are independent, and setting one never clears or changes another, so
    ''' pointing at a different server leaves the old database and login values in place until they
    ''' are set too.
    ''' </summary>
    Private _ServerName As String
    Private _DBName As String
    Private _UserName As String
    Private _Password As String
#End Region


#Region "Properties"
    Public Property ServerName() As String
        Get
            Return _ServerName
        End Get
        Set(ByVal value As String)
            _ServerName = value
        End Set
    End Property

    Public Property DBName() As String
        Get
            Return _DBName
        End Get
        Set(ByVal value As String)
            _DBName = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the exact string last assigned, with no trimming or encoding, so an empty string and
    ''' Nothing stay distinct.
    ''' </summary>
    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
#End Region

End Class
