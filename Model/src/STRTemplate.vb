''' <summary>
''' Holds an STR template header (its identifier, line item, field name and comments) together with
''' a list of STRTemplateDetail rows, the user and an ActivityLog. Field initializers create the
''' detail list and UserInfo, and the constructor creates ActivityLog. All three are therefore ready
''' after New, and the list can take Add calls at once.
''' </summary>
Public Class STRTemplate
    Private _TemplateID As Integer
    Private _LineItemID As Integer
    Private _FieldName As String
    Private _Comments As String

    ''' <summary>
    ''' Each template gets its own list. Assigning the property replaces it, and assigning Nothing
    ''' would make later Add calls fail.
    ''' </summary>
    Private _ListofTemplate As New List(Of STRTemplateDetail)
    Private _ActivityLog As ActivityLog
    ''' <summary>
    ''' A new SecurityUser is created for each template even before a caller assigns the real user.
    ''' </summary>
    Private _UserInfo As New SecurityUser
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Public Sub New()
        _ActivityLog = New ActivityLog
    End Sub

    Public Property UserInfo() As SecurityUser
        Get
            Return _UserInfo
        End Get
        Set(ByVal value As SecurityUser)
            _UserInfo = value
        End Set
    End Property

    Public Property TemplateID() As Integer

        Get
            Return _TemplateID
        End Get
        Set(ByVal value As Integer)
            _TemplateID = value
        End Set
    End Property

    Public Property LineItemID() As Integer
        Get
            Return _LineItemID
        End Get
        Set(ByVal value As Integer)
            _LineItemID = value
        End Set
    End Property
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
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
    Public Property ListofTemplate() As List(Of STRTemplateDetail)
        Get
            Return _ListofTemplate
        End Get
        Set(ByVal value As List(Of STRTemplateDetail))
            _ListofTemplate = value
        End Set
    End Property

End Class
