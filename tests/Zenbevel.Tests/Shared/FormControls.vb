Imports System.Reflection
Imports System.Windows.Forms

' Reaches a screen's controls for every test class.
Friend Module FormControls

    ''' <summary>A control of the screen by its designer name.</summary>
    Friend Function Ctl(Of T)(ByVal frm As Control, ByVal strName As String) As T
        Return CType(frm.GetType().GetProperty(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm, Nothing), T)
    End Function

End Module
