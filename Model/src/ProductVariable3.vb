' Holds one lookup record keyed by Product_Life_Type_ID: a field name, an older field name, a
' code, a sort order, comments and a read-only flag. Properties store and return values unchanged,
' using underscore-separated names unlike the other ProductVariable classes.
Imports System
Public Class ProductVariable3
    ''' <summary>
    ''' ActivityLog is created with the instance, so each record carries its own log that is not
    ''' Nothing.
    ''' </summary>
    Private _ActivityLog As New ActivityLog
    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property

    Private _Product_Life_Type_ID As Integer
    Public Property Product_Life_Type_ID() As Integer
        Get
            Return _Product_Life_Type_ID
        End Get
        Set(ByVal value As Integer)
            _Product_Life_Type_ID = value
        End Set
    End Property

    Private _field_name As String
    Public Property Field_Name() As String
        Get
            Return _field_name
        End Get
        Set(ByVal value As String)
            _field_name = value
        End Set
    End Property
    ''' <summary>
    ''' Old_Field_Name is stored independently of Field_Name. Assigning Field_Name does not move its
    ''' previous value here, so callers must set both themselves.
    ''' </summary>
    Private _old_field_name As String
    Public Property Old_Field_Name() As String
        Get
            Return _old_field_name
        End Get
        Set(ByVal value As String)
            _old_field_name = value
        End Set
    End Property
    ''' <summary>
    ''' The strings start as Nothing, Sort_Order starts at 0 and IsReadOnly starts at False.
    ''' </summary>
    Private _field_code As String
    Public Property Field_Code() As String
        Get
            Return _field_code
        End Get
        Set(ByVal value As String)
            _field_code = value
        End Set
    End Property
    Private _sort_order As Integer
    Public Property Sort_Order() As Integer
        Get
            Return _sort_order
        End Get
        Set(ByVal value As Integer)
            _sort_order = value
        End Set
    End Property
    Private _comments As String
    Public Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            _comments = value
        End Set
    End Property
    Private _IsReadOnly As Boolean
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
        End Set
    End Property

End Class
