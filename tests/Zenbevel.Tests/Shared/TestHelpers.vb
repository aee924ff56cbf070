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

    ''' <summary>
    ''' The text of the report the newest report window shows (the stand-in's print text: its
    ''' parameters and the rows of each table); the window is closed.
    ''' </summary>
    Friend Function ShownReportText() As String
        Using frmViewer As Form = Application.OpenForms.OfType(Of Zenbevel.rptViewer)().Last()
            Dim objDocument As Object = Ctl(Of Object)(frmViewer, "CR").ReportDocument
            Return CStr(objDocument.GetType().Assembly.GetType("CrystalDecisions.ReportText").GetMethod("ToText").Invoke(Nothing, New Object() {objDocument}))
        End Using
    End Function

End Module
