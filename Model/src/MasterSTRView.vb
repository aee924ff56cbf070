''' <summary>
''' Wraps a single Integer Master_STRID, which defaults to 0 until assigned.
''' </summary>
Public Class MasterSTRView

#Region "Declaration"
    Private _Master_STRID As Integer
#End Region

#Region "Property"
    Public Property Master_STRID() As Integer
        Get
            Return _Master_STRID
        End Get
        Set(ByVal value As Integer)
            _Master_STRID = value
        End Set
    End Property
#End Region
End Class
