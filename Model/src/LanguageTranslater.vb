''' <summary>
''' Holds one form control's display text in three languages, keyed by form name, control ID,
''' control type and control name. It is a data holder with no constructor, so ActivityLog and every
''' string stay Nothing until set.
''' </summary>
Public Class LanguageTranslater


#Region "Fields"
    Private _FormName As String
    ''' <summary>
    ''' ControlID is a number while ControlName and ControlType are text; together with FormName
    ''' they identify the control the texts belong to.
    ''' </summary>
    Private _ControlID As Integer
    Private _Form_Label As String
    Private _ControlType As String
    Private _ControlName As String
    ''' <summary>
    ''' Each language has its own text. A missing translation reads as Nothing, and this class does
    ''' not fall back to another language.
    ''' </summary>
    Private _Engl_US As String
    Private _Urdu_PK As String
    Private _Arabic_UAE As String
    Private _ActivityLog As ActivityLog
#End Region

#Region "Properties"
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
    Public Property ControlID() As Integer
        Get
            Return _ControlID
        End Get
        Set(ByVal value As Integer)
            _ControlID = value
        End Set
    End Property
    Public Property FormName() As String
        Get
            Return _FormName

        End Get
        Set(ByVal value As String)
            _FormName = value
        End Set
    End Property
    Public Property ControlType() As String
        Get
            Return _ControlType
        End Get
        Set(ByVal value As String)
            _ControlType = value
        End Set
    End Property
    Public Property ControlName() As String
        Get
            Return _ControlName
        End Get
        Set(ByVal value As String)
            _ControlName = value
        End Set
    End Property
    Public Property Engl_US() As String
        Get
            Return _Engl_US
        End Get
        Set(ByVal value As String)
            _Engl_US = value
        End Set
    End Property

    Public Property Urdu_PK() As String
        Get
            Return _Urdu_PK
        End Get
        Set(ByVal value As String)
            _Urdu_PK = value
        End Set
    End Property

    Public Property Arabic_UAE() As String
        Get
            Return _Arabic_UAE
        End Get
        Set(ByVal value As String)
            _Arabic_UAE = value
        End Set
    End Property
#End Region

End Class
