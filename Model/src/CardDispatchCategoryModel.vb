''' <summary>
''' Holds one card dispatch category: an integer ID, name and remarks text, and its own ActivityLog,
''' all as pass-through properties.
''' </summary>
Public Class CardDispatchCategoryModel
    Private _CardDispatchID As Integer
    ''' <summary>
    ''' Name and Remarks start as Nothing, while CardDispatchID starts at 0 until a caller sets it.
    ''' </summary>
    Private _Name, _Remarks As String
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property CardDispatchID() As Integer
        Get
            Return _CardDispatchID
        End Get
        Set(ByVal value As Integer)
            _CardDispatchID = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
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
