''' <summary>
''' One setting a configuration screen saves: Config_Name and Config_Value, and Saved_In telling
''' where it goes (the DAL reads "RC", "PT", "MC", "Value", "SortOrder"). The screen hands the
''' settings to the DAL in SELECTEDRECORD_ARRAYLIST.
''' </summary>
Public Class SystemConfiguration
    Private _Config_Name As String = String.Empty
    Private _Config_Value As String = String.Empty
    Private _Saved_In As String = String.Empty
    Private _SELECTEDRECORD_ARRAYLIST As New ArrayList

    Public Property Config_Name() As String
        Get
            Return _Config_Name
        End Get
        Set(ByVal value As String)
            _Config_Name = value
        End Set
    End Property
    Public Property Config_Value() As String
        Get
            Return _Config_Value
        End Get
        Set(ByVal value As String)
            _Config_Value = value
        End Set
    End Property
    Public Property Saved_In() As String
        Get
            Return _Saved_In
        End Get
        Set(ByVal value As String)
            _Saved_In = value
        End Set
    End Property
    Public Property SELECTEDRECORD_ARRAYLIST() As ArrayList
        Get
            Return _SELECTEDRECORD_ARRAYLIST
        End Get
        Set(ByVal value As ArrayList)
            _SELECTEDRECORD_ARRAYLIST = value
        End Set
    End Property
End Class
