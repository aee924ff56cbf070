''' <summary>
''' Holds one SubCategory record keyed by Defect_ID and linked to a Line_item_ID, with a field name
''' and code, sort position, comments, a read-only flag and an activity log. Each value is stored
''' and returned unchanged.
''' </summary>
Public Class SubCategory

#Region "Declaration"
    ''' <summary>
    ''' Defect_ID and Line_item_ID default to 0 until assigned.
    ''' </summary>
    Private _Defect_ID As Integer
    Private _Line_item_ID As Integer
    Private _Field_Name As String
    ''' <summary>
    ''' Field_Code and Field_Name are free text with no length or uniqueness check.
    ''' </summary>
    Private _Field_Code As String
    ''' <summary>
    ''' No ordering or uniqueness is enforced by this class.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    ''' <summary>
    ''' Defaults to False. The flag is not enforced here, since every setter accepts new values
    ''' whatever it holds.
    ''' </summary>
    Private _IsReadOnly As Boolean
    Private _ActivityLog As New ActivityLog
#End Region
#Region "Property"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Property Defect_Id() As Integer
        Get
            Return _Defect_ID
        End Get
        Set(ByVal value As Integer)
            _Defect_ID = value
        End Set
    End Property
    Public Property Line_item_Id() As Integer
        Get
            Return _Line_item_ID
        End Get
        Set(ByVal value As Integer)
            _Line_item_ID = value
        End Set
    End Property
    Public Property Field_Name() As String
        Get
            Return _Field_Name
        End Get
        Set(ByVal value As String)
            _Field_Name = value
        End Set
    End Property
    Public Property Field_Code() As String
        Get
            Return _Field_Code
        End Get
        Set(ByVal value As String)
            _Field_Code = value
        End Set
    End Property
    Public Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal value As Integer)
            _SortOrder = value
        End Set
    End Property
    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal value As String)
            _Comments = value
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property

#End Region
End Class
