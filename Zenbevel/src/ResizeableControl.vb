''' <summary>
''' Lets the user move and resize a control with the mouse, as the barcode designer (frmDesigner)
''' does with the boxes drawn on its label: dragging near the right or bottom edge (or the corner)
''' resizes the control, dragging anywhere else moves it inside its parent. The control's own
''' Resize and LocationChanged events report the changes.
''' </summary>
Public Class ResizeableControl

#Region "Declarations"

    ''' <summary>Width in pixels of the edge band that resizes instead of moving.</summary>
    Private Const EdgeBand As Integer = 6

    Private WithEvents mobjControl As Control
    Private mblnMouseDown As Boolean = False
    Private mblnResizeRight As Boolean = False
    Private mblnResizeBottom As Boolean = False
    Private mobjStartMouse As Point
    Private mobjStartLocation As Point
    Private mobjStartSize As System.Drawing.Size

#End Region

    Public Sub New(ByVal objControl As Control)
        mobjControl = objControl
    End Sub

#Region "Mouse Events"

    Private Sub mobjControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mobjControl.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        mblnMouseDown = True
        mblnResizeRight = e.X >= mobjControl.Width - EdgeBand
        mblnResizeBottom = e.Y >= mobjControl.Height - EdgeBand
        mobjStartMouse = Control.MousePosition
        mobjStartLocation = mobjControl.Location
        mobjStartSize = mobjControl.Size
    End Sub

    Private Sub mobjControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mobjControl.MouseMove
        If Not mblnMouseDown Then
            ' The cursor shows what a drag from here would do.
            Dim blnRight As Boolean = e.X >= mobjControl.Width - EdgeBand
            Dim blnBottom As Boolean = e.Y >= mobjControl.Height - EdgeBand
            If blnRight And blnBottom Then
                mobjControl.Cursor = Cursors.SizeNWSE
            ElseIf blnRight Then
                mobjControl.Cursor = Cursors.SizeWE
            ElseIf blnBottom Then
                mobjControl.Cursor = Cursors.SizeNS
            Else
                mobjControl.Cursor = Cursors.SizeAll
            End If
            Exit Sub
        End If

        Dim intDX As Integer = Control.MousePosition.X - mobjStartMouse.X
        Dim intDY As Integer = Control.MousePosition.Y - mobjStartMouse.Y
        If mblnResizeRight Or mblnResizeBottom Then
            Dim objSize As System.Drawing.Size = mobjStartSize
            If mblnResizeRight Then objSize.Width = Math.Max(EdgeBand * 2, mobjStartSize.Width + intDX)
            If mblnResizeBottom Then objSize.Height = Math.Max(EdgeBand * 2, mobjStartSize.Height + intDY)
            mobjControl.Size = objSize
        Else
            mobjControl.Location = New Point(mobjStartLocation.X + intDX, mobjStartLocation.Y + intDY)
        End If
    End Sub

    Private Sub mobjControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mobjControl.MouseUp
        mblnMouseDown = False
        mblnResizeRight = False
        mblnResizeBottom = False
    End Sub

#End Region

End Class
