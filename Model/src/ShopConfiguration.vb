' Holds one configuration entry for a shop as an ID plus a name/value pair of strings. Shop keeps
' these singly in ShopConfigItem and as a list in ShopConfigurationItems.
Imports System
Public Class ShopConfiguration

#Region "ShopConfiguration Property Attributes"
    Private _ShopConfigurationID As Integer = 0
    Private _ShopConfigurationName As String = String.Empty
    ''' <summary>
    ''' Both strings default to String.Empty and the ID to 0, so an entry read before it is filled
    ''' gives empty text rather than Nothing. Values are kept as text whatever they represent.
    ''' </summary>
    Private _ShopConfigurationValue As String = String.Empty
#End Region

#Region "ShopConfiguration Public Properties"
    Public Property ShopConfigurationID() As Integer
        Get
            Return _ShopConfigurationID
        End Get
        Set(ByVal Value As Integer)
            _ShopConfigurationID = Value
        End Set
    End Property

    Public Property ShopConfigurationName() As String
        Get
            Return _ShopConfigurationName
        End Get
        Set(ByVal Value As String)
            _ShopConfigurationName = Value
        End Set
    End Property

    Public Property ShopConfigurationValue() As String
        Get
            Return _ShopConfigurationValue
        End Get
        Set(ByVal Value As String)
            _ShopConfigurationValue = Value
        End Set
    End Property

#End Region
End Class
