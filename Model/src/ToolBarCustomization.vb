''' <summary>
''' Describes one toolbar button for a security group: its index, caption, tooltip, linked screen
''' name, size, status, sort order, ID and image bytes. Strings default to String.Empty and numbers
''' to 0, so a new instance can be shown without null checks on those, while Group, ActivityLog and
''' Image stay Nothing until assigned.
''' </summary>
Public Class ToolBarCustomization

	Private _Group As SecurityGroup
	Public Property Group() As SecurityGroup
		Get
			Return _Group
		End Get
		Set(ByVal value As SecurityGroup)
			_Group = value
		End Set
	End Property

	''' <summary>
	''' ButtonIndex and SortOrder are separate values; nothing here keeps them equal or orders
	''' buttons by either.
	''' </summary>
	Private _ButtonIndex As Integer = 0
	Public Property ButtonIndex() As Integer
		Get
			Return _ButtonIndex
		End Get
		Set(ByVal value As Integer)
			_ButtonIndex = value
		End Set
	End Property

	Private _Caption As String = String.Empty
	Public Property Caption() As String
		Get
			Return _Caption
		End Get
		Set(ByVal value As String)
			_Caption = value
		End Set
	End Property

	Private _ToolTip As String = String.Empty
	Public Property ToolTip() As String
		Get
			Return _ToolTip
		End Get
		Set(ByVal value As String)
			_ToolTip = value
		End Set
	End Property

	Private _LinkScreenName As String = String.Empty
	Public Property LinkScreenName() As String
		Get
			Return _LinkScreenName
		End Get
		Set(ByVal value As String)
			_LinkScreenName = value
		End Set
	End Property

	''' <summary>
	''' Width and Height start at 0 and are not range-checked.
	''' </summary>
	Private _Width As Double = 0
	Public Property Width() As Double
		Get
			Return _Width
		End Get
		Set(ByVal value As Double)
			_Width = value
		End Set
	End Property

	Private _Height As Double = 0
	Public Property Height() As Double
		Get
			Return _Height
		End Get
		Set(ByVal value As Double)
			_Height = value
		End Set
	End Property

	Private _Status As Boolean = False
	Public Property Status() As Boolean
		Get
			Return _Status
		End Get
		Set(ByVal value As Boolean)
			_Status = value
		End Set
	End Property

	Private _SortOrder As Integer = 0
	Public Property SortOrder() As Integer
		Get
			Return _SortOrder
		End Get
		Set(ByVal value As Integer)
			_SortOrder = value
		End Set
	End Property

	Private _ID As Integer = 0
	Public Property ID() As Integer
		Get
			Return _ID
		End Get
		Set(ByVal value As Integer)
			_ID = value
		End Set
	End Property

	Private _ActivityLog As ActivityLog
	Public Property ActivityLog() As ActivityLog
		Get
			Return _ActivityLog
		End Get
		Set(ByVal value As ActivityLog)
			_ActivityLog = value
		End Set
	End Property

    Private _Image As Byte()
    ''' <summary>
    ''' The getter returns the same array it holds, so a caller that changes its bytes changes this
    ''' object's image.
    ''' </summary>
    Public Property Image() As Byte()
        Get
            Return _Image
        End Get
        Set(ByVal value As Byte())
            _Image = value
        End Set
    End Property


End Class
