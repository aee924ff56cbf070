''' <summary>
''' Holds the data for one touch-screen button group and the product placed in it: the group ID,
''' name, display order and image name, plus the product's name, item ID, order and code. Group and
''' product members sit in one flat object with no links between them, so a caller fills whichever
''' side it needs. ActivityLog and TouchGroupName are initialized at their declarations.
''' </summary>
Public Class TouchScreen


#Region "Fields"

    Private _TouchGroupID As Integer
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so reading the name before setting it returns an
    ''' empty string; the other strings start as Nothing.
    ''' </summary>
    Private _TouchGroupName As String = String.Empty
    Private _TouchGroup_Orders As Integer
    Private _TouchGroup_ImgeName As String

    ''' <summary>
    ''' ProductItemID is a String while TouchProduct_Item_ID is an Integer; they are separate
    ''' fields, and neither updates the other.
    ''' </summary>
    Private _ProductItemID As String

    ''' <summary>
    ''' Touch_Group_ID is a separate field from _TouchGroupID; setting one leaves the other at its
    ''' previous value, which is 0 by default.
    ''' </summary>
    Private _Touch_Group_ID As Integer
    Private _TouchProduct_Name As String
    Private _TouchProduct_Item_ID As Integer
    ''' <summary>
    ''' Order values are plain integers; the class does not keep them unique or in sequence.
    ''' </summary>
    Private _Touch_Product_order As Integer
    Private _Touch_Product_Code As String
    Private _ActivityLog As ActivityLog = New ActivityLog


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

    Public Property TouchGroupID() As Integer
        Get
            Return _TouchGroupID
        End Get
        Set(ByVal value As Integer)
            _TouchGroupID = value
        End Set
    End Property

    Public Property TouchGroupName() As String
        Get
            Return _TouchGroupName
        End Get
        Set(ByVal value As String)
            _TouchGroupName = value
        End Set
    End Property

    Public Property TouchGroup_Orders() As Integer
        Get
            Return _TouchGroup_Orders
        End Get
        Set(ByVal value As Integer)
            _TouchGroup_Orders = value
        End Set
    End Property

    Public Property TouchGroup_ImgeName() As String
        Get
            Return _TouchGroup_ImgeName
        End Get
        Set(ByVal value As String)
            _TouchGroup_ImgeName = value
        End Set
    End Property

    Public Property ProductItemID() As String
        Get
            Return _ProductItemID
        End Get
        Set(ByVal value As String)
            _ProductItemID = value
        End Set
    End Property

    Public Property Touch_Group_ID() As Integer
        Get
            Return _Touch_Group_ID
        End Get
        Set(ByVal value As Integer)
            _Touch_Group_ID = value
        End Set
    End Property

    Public Property TouchProduct_Name() As String
        Get
            Return _TouchProduct_Name
        End Get
        Set(ByVal value As String)
            _TouchProduct_Name = value
        End Set
    End Property

    Public Property TouchProduct_Item_ID() As Integer
        Get
            Return _TouchProduct_Item_ID
        End Get
        Set(ByVal value As Integer)
            _TouchProduct_Item_ID = value
        End Set
    End Property

    Public Property Touch_Product_order() As Integer
        Get
            Return _Touch_Product_order
        End Get
        Set(ByVal value As Integer)
            _Touch_Product_order = value
        End Set
    End Property

    Public Property Touch_Product_Code() As String
        Get
            Return _Touch_Product_Code
        End Get
        Set(ByVal value As String)
            _Touch_Product_Code = value
        End Set
    End Property
#End Region

End Class
