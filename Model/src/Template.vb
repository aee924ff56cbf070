''' <summary>
''' Holds a template entry tied to a line item: Template_ID, Line_item_ID, field name and code, sort
''' order and an activity log.
''' </summary>
Public Class Template

#Region "Declaration"
    ''' <summary>
    ''' Integer identifiers default to 0 until assigned.
    ''' </summary>
    Private _Template_ID As Integer
    Private _Line_item_ID As Integer
    ''' <summary>
    ''' Free text with no length or uniqueness check.
    ''' </summary>
    Private _Field_Name As String
    Private _Field_Code As String
    ''' <summary>
    ''' Only stored; this class applies no ordering.
    ''' </summary>
    Private _SortOrder As Integer
    Private _Comments As String
    Private _IsReadOnly As Boolean

    ''' <summary>
    ''' A fresh ActivityLog for each instance, which the ActivityLog property can replace.
    ''' </summary>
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

    Public Property Template_ID() As Integer
        Get
            Return _Template_ID
        End Get
        Set(ByVal value As Integer)
            _Template_ID = value
        End Set
    End Property
    ''' <summary>
    ''' Line_item_Id here matches SubCategory's Line_item_Id in both name and type.
    ''' </summary>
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
#End Region
End Class
