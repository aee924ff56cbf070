''' <summary>
''' A control of a form (tblSecurityFormControl) that rights can be given on.
''' </summary>
Public Class SecurityFormControls
    ''' <summary>
    ''' ControlID is 0 on a new instance until it is set.
    ''' </summary>
    Private _ControlID As Integer
    ''' <summary>
    ''' ControlName and ControlCaption start as String.Empty, so a new control reads as empty text
    ''' rather than Nothing.
    ''' </summary>
    Private _ControlName As String = String.Empty
    Private _ControlCaption As String = String.Empty
    ''' <summary>
    ''' A new SecurityForm is created with each control. Assigning FormInfo stores the given form by
    ''' reference, so controls set to the same form share it.
    ''' </summary>
    Private _FormInfo As New SecurityForm

    Public Property ControlID() As Integer
        Get
            Return _ControlID
        End Get
        Set(ByVal value As Integer)
            _ControlID = value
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
    Public Property ControlCaption() As String
        Get
            Return _ControlCaption
        End Get
        Set(ByVal value As String)
            _ControlCaption = value
        End Set
    End Property
    Public Property FormInfo() As SecurityForm
        Get
            Return _FormInfo
        End Get
        Set(ByVal value As SecurityForm)
            _FormInfo = value
        End Set
    End Property
End Class
