''' <summary>
''' Carries a status code to apply to a set of products given as one string, plus an activity log.
''' </summary>
Public Class SetProductStatus

#Region "Declaration"
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' An Integer with no range check; 0 when unset.
    ''' </summary>
    Private _Status As Integer
    ''' <summary>
    ''' A single string, not a list, and this class does no splitting.
    ''' </summary>
    Private _ProductList As String
#End Region

#Region "Property"
    Public Property ProductList() As String
        Get
            Return _ProductList
        End Get
        Set(ByVal value As String)
            _ProductList = value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return _Status
        End Get
        Set(ByVal value As Integer)
            _Status = value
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
#End Region
End Class
