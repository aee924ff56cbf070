' Declares the entry points of a native label-printer library and provides one public routine that
' loads a printer template row by its id and hands that row to one of three printing routines.
' Which routine runs depends on the template's printer-type column. No template state is kept on
' the class between calls.
Imports System.Data.SqlClient
Imports Zenbevel.DAL
Imports Zenbevel.DAL.Common
Imports System.Runtime.InteropServices
Partial Public Class BarcodePrinting

    ''' <summary>
    ''' Each import loads the library from a fixed absolute path. Its string parameters are passed
    ''' by reference as VB-style ANSI strings, so numeric settings travel as text.
    ''' </summary>
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Sub openport(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef PrinterName As String)
    End Sub
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
   Private Shared Sub closeport()
    End Sub
    ''' <summary>
    ''' The seven label settings are passed positionally as strings, in the order the native routine
    ''' expects.
    ''' </summary>
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Sub setup(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef LabelWidth As String, _
                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef LabelHeight As String, _
                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Speed As String, _
                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Density As String, _
                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Sensor As String, _
                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Vertical As String, _
                  <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Offset As String)
    End Sub
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
     Private Shared Sub barcode(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef X As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Y As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef CodeType As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Height As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Readable As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef rotation As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Narrow As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Wide As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Code As String)
    End Sub
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
Private Shared Sub printerfont(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef X As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Y As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef FontName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef rotation As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Xmul As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Ymul As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Content As String)
    End Sub
    ''' <summary>
    ''' Clearing the buffer discards queued drawing commands before a new label is composed.
    ''' </summary>
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Sub clearbuffer()
    End Sub
    ''' <summary>
    ''' Both the set count and the copy count are passed as text, for example "1" and "1".
    ''' </summary>
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
Private Shared Sub printlabel(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef NumberOfSet As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef NumberOfCopy As String)
    End Sub
    ''' <summary>
    ''' Unlike the other imports, this one takes position, height, rotation, style and underline as
    ''' integers by value. Only the face name and the text are strings.
    ''' </summary>
    <DllImport("c:\selrotor\tsclib.dll", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Sub windowsfont(ByVal X As Integer, ByVal Y As Integer, ByVal fontheight As Integer, ByVal rotation As Integer, ByVal fontstyle As Integer, ByVal fontunderline As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef FaceName As String, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef TextContent As String)
    End Sub
    Public Sub PrintBarcode(ByVal TemplateID As Integer)
        Try
            Dim sSQL As String
            ' The integer id is appended as its decimal text, so id 5 gives "... where bpID=5".
            sSQL = "SELECT * FROM tblBarcodePrinterTemplate where bpID=" & TemplateID
            Dim objDALReports As New DALReports
            Dim rsTemplate As DataRow
            rsTemplate = objDALReports.ReturnDataRow(sSQL, Nothing)
            ' If no template row matches the id, the method returns without printing or raising an
            ' error.
            If Not rsTemplate Is Nothing Then
                ' A bpPrinter value of 0, 1 or 2 selects the routine. Any other value falls
                ' through all branches and nothing is printed.
                If rsTemplate("bpPrinter") = 0 Then
                    TSCBarcodePrinting(rsTemplate)
                ElseIf rsTemplate("bpPrinter") = 1 Then
                    ZebraZPLBarcodePrinting(rsTemplate)
                ElseIf rsTemplate("bpPrinter") = 2 Then
                    ZebraEPLBarcodePrinting(rsTemplate)
                End If
            End If
        Catch ex As Exception
            ' Any failure from the lookup or from printing is passed on to the caller.
            Throw ex
        End Try
    End Sub


End Class
