Imports System.Reflection
Imports System.Windows.Forms

' Shared by every test class: a screen's controls, and unique names for the rows a test makes.
Friend Module TestHelpers

    ''' <summary>A control of the screen by its designer name.</summary>
    Friend Function Ctl(Of T)(ByVal frm As Control, ByVal strName As String) As T
        Return CType(frm.GetType().GetProperty(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(frm, Nothing), T)
    End Function

    Friend Function Unique(ByVal strPrefix As String) As String
        Return strPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

End Module
