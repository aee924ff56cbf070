''' <summary>
''' One shop's priority within a named template.
''' </summary>
Public Class ShopPriorityTemplate

#Region "Declaration"
    ''' <summary>
    ''' ShopPriorityTemplateID defaults to 0 until a caller assigns it, and nothing in this class
    ''' generates or checks it.
    ''' </summary>
    Private _ShopPriorityTemplateID As Integer
    ''' <summary>
    ''' TemplateName and TemplateOldName start as Nothing rather than an empty string, so test for
    ''' Nothing before comparing or trimming them.
    ''' </summary>
    Private _TemplateName As String
    Private _TemplateOldName As String
    ''' <summary>
    ''' The shop is held as a plain integer key, not a Shop object, and defaults to 0.
    ''' </summary>
    Private _ShopID As Integer
    Private _ShopPriority As Integer
    ''' <summary>
    ''' Created along with the object, so ActivityLog is not Nothing unless a caller assigns Nothing
    ''' through the setter.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
#End Region
#Region "Property"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            ' Assigning replaces the whole log object, so entries held by the previous one are not
            ' carried over.
            _ActivityLog = value
        End Set
    End Property

    Public Property ShopPriorityTemplateID() As Integer
        Get
            Return _ShopPriorityTemplateID
        End Get
        Set(ByVal value As Integer)
            _ShopPriorityTemplateID = value
        End Set
    End Property
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
        End Set
    End Property
    ''' <summary>
    ''' TemplateOldName is independent of TemplateName, and setting one never updates the other.
    ''' </summary>
    Public Property TemplateOldName() As String
        Get
            Return _TemplateOldName
        End Get
        Set(ByVal value As String)
            _TemplateOldName = value
        End Set
    End Property
    Public Property ShopID() As Integer
        Get
            Return _ShopID
        End Get
        Set(ByVal value As Integer)
            _ShopID = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 0. No range or uniqueness is enforced here.
    ''' </summary>
    Public Property ShopPriority() As Integer
        Get
            Return _ShopPriority
        End Get
        Set(ByVal value As Integer)
            _ShopPriority = value
        End Set
    End Property

#End Region
End Class
