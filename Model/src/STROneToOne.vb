''' <summary>
''' Carries one-to-one STR inputs between a FromShopID and a ToShopID: one product item id or a
''' string of several, shop code and name, a shop id string, an InvLevel_ColName column name and the
''' Inc_SourceQty flag. Unlike most models in this set, it has no activity log.
''' </summary>
Public Class STROneToOne
#Region "Declaration"
    Private _FromShopID As Integer
    Private _ToShopID As Integer
    ''' <summary>
    ''' Exposed as Product_Item_ID, so the property and field names differ, as _Prod_Item_IDs and
    ''' Product_Item_IDs also do.
    ''' </summary>
    Private _Prod_Item_ID As Integer
    Private _Prod_Item_IDs As String
    Private _Shop_Code As String
    Private _Shop_Name As String
    ''' <summary>
    ''' Defaults to False until a caller sets it.
    ''' </summary>
    Private _Inc_SourceQty As Boolean
    ''' <summary>
    ''' Holds a column name as text; this class makes no check on the name.
    ''' </summary>
    Private _InvLevel_ColName As String
    ''' <summary>
    ''' Several shop ids in one string, kept alongside the single From and To ids; the two forms are
    ''' independent.
    ''' </summary>
    Private _Shop_IDs As String
#End Region
#Region "Property"
    Public Property FromShopID() As Integer
        Get
            Return _FromShopID
        End Get
        Set(ByVal value As Integer)
            _FromShopID = value
        End Set
    End Property
    Public Property ToShopID() As Integer
        Get
            Return _ToShopID
        End Get
        Set(ByVal value As Integer)
            _ToShopID = value
        End Set
    End Property
    Public Property Product_Item_ID() As Integer
        Get
            Return _Prod_Item_ID
        End Get
        Set(ByVal value As Integer)
            _Prod_Item_ID = value
        End Set
    End Property
    Public Property Product_Item_IDs() As String
        Get
            Return _Prod_Item_IDs
        End Get
        Set(ByVal value As String)
            _Prod_Item_IDs = value
        End Set
    End Property
    Public Property Shop_Code() As String
        Get
            Return _Shop_Code
        End Get
        Set(ByVal value As String)
            _Shop_Code = value
        End Set
    End Property
    Public Property Shop_Name() As String
        Get
            Return _Shop_Name
        End Get
        Set(ByVal value As String)
            _Shop_Name = value
        End Set
    End Property
    Public Property Inc_SourceQty() As Boolean
        Get
            Return _Inc_SourceQty
        End Get
        Set(ByVal value As Boolean)
            _Inc_SourceQty = value
        End Set
    End Property
    Public Property InvLevel_ColName() As String
        Get
            Return _InvLevel_ColName
        End Get
        Set(ByVal value As String)
            _InvLevel_ColName = value
        End Set
    End Property
    Public Property Shop_IDs() As String
        Get
            Return _Shop_IDs
        End Get
        Set(ByVal value As String)
            _Shop_IDs = value
        End Set
    End Property
#End Region
End Class
