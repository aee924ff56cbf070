' Links a shop to a credit card with a commission figure and comments, and can carry a list of
' further ShopCreditCards records. Properties store values directly with no validation.
Imports System

Public Class ShopCreditCards

#Region "ShopCreditCards Property Attributes"
    Private _ShopCreditCardID As Integer
    ''' <summary>
    ''' Shop and CreditCard start as Nothing. Unlike ShopEmployee, no Shop object is created here.
    ''' </summary>
    Private _shop As Shop
    Private _CreditCard As CreditCard
    Private _ActivityLog As New ActivityLog
    ''' <summary>
    ''' The commission is a Double that defaults to 0, with no range check.
    ''' </summary>
    Private _ShopCreditCardCommission As Double
    Private _Comments As String = String.Empty
    ''' <summary>
    ''' This list starts empty, so constructing one record does not construct others. The property
    ''' exposing it is named ShopCreditCardList, while the field is _ShopCreditCardLists.
    ''' </summary>
    Private _ShopCreditCardLists As New List(Of ShopCreditCards)
#End Region

#Region "ShopCreditCards Public Properties"
    Public Property ShopCreditCardID() As Integer
        Get
            Return _ShopCreditCardID
        End Get
        Set(ByVal Value As Integer)
            _ShopCreditCardID = Value
        End Set
    End Property

    Public Property ShopCreditCardCommission() As Double
        Get
            Return _ShopCreditCardCommission
        End Get
        Set(ByVal Value As Double)
            _ShopCreditCardCommission = Value
        End Set
    End Property
    Public Property Shop() As Shop
        Get
            Return _shop
        End Get
        Set(ByVal Value As Shop)
            _shop = Value
        End Set
    End Property

    Public Property CreditCard() As CreditCard
        Get
            Return _CreditCard
        End Get
        Set(ByVal Value As CreditCard)
            _CreditCard = Value
        End Set
    End Property


    Public Property Comments() As String
        Get
            Return _Comments
        End Get
        Set(ByVal Value As String)
            _Comments = Value
        End Set
    End Property

    Public Property ShopCreditCardList() As List(Of ShopCreditCards)
        Get
            ' Returns the list itself, so items a caller adds are kept on this record.
            Return _ShopCreditCardLists
        End Get
        Set(ByVal value As List(Of ShopCreditCards))
            _ShopCreditCardLists = value
        End Set
    End Property

    Public Property ActivityLog() As ActivityLog
        Get
            Return _ActivityLog
        End Get
        Set(ByVal value As ActivityLog)
            _ActivityLog = value
        End Set
    End Property
#End Region
End Class
