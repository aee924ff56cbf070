''' <summary>
''' Describes one line item as a data object: ID, name and code, a product code, sort order,
''' comments, a read-only marker, a GL account ID and a size-and-colour flag. Each value sits behind
''' an unchecked read/write property. Every instance creates its own ActivityLog through the field
''' initializer. GLAccountID is only an Integer: no GLAccount object is held or looked up, so
''' nothing here confirms that the referenced account exists.
''' </summary>
Public Class LineItem
    '/ tblLineItem Information
    Private _LineItemID As Integer
    Private _LineItemName As String
    Private _LineItemCode As String
    Private _ProductCode As String
    Private _SortOrder As Integer
    Private _Comments As String
    Private _IsReadOnly As String
    ''' <summary>
    ''' Same Integer type as GLAccount.ID, so a matching value can be copied straight across;
    ''' nothing links the two objects.
    ''' </summary>
    Private _GLAccountID As Integer
    Private _ActivityLog As New ActivityLog()
    ''' <summary>
    ''' The explicit False equals the Boolean default, so new items start without size and colour
    ''' unless a caller sets the flag.
    ''' </summary>
    Private _WithSizeAndColor As Boolean = False

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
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

   
    Public Property LineItemName() As String
        Get
            Return _LineItemName
        End Get
        Set(ByVal value As String)
            _LineItemName = value
        End Set
    End Property
  
    Public Property LineItemCode() As String
        Get
            Return _LineItemCode
        End Get
        Set(ByVal value As String)
            _LineItemCode = value
        End Set
    End Property
    
    Public Property ProductCode() As String
        Get
            Return _ProductCode
        End Get
        Set(ByVal value As String)
            _ProductCode = value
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
   
    Public Property GLAccountID() As Integer
        Get
            Return _GLAccountID
        End Get
        Set(ByVal value As Integer)
            _GLAccountID = value
        End Set
    End Property
  
    Public Property IsReadOnly() As String
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As String)
            _IsReadOnly = value
        End Set
    End Property
    Public Property WithSizeAndColor() As Boolean
        Get
            Return _WithSizeAndColor
        End Get
        Set(ByVal value As Boolean)
            _WithSizeAndColor = value
        End Set
    End Property
End Class
