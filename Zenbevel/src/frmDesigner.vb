''' <summary>
''' Lays out rectangular boxes on a scaled preview of a label. PnlLabel is sized from nuWidth and
''' nuHeight times factor, and each child Panel keeps its size and position in label units in its
''' Tag as "w,h|x,y". PnlLabel's Cross cursor acts as the drawing-mode flag: clicking pnlDrawBox
''' sets it, MouseDown creates NewPanel, MouseMove stretches it, and MouseUp finishes the box and
''' clears the mode. Clicking a box makes it SelectedPanel and loads its values into the four
''' numeric boxes, which then edit it, while the box's Resize and LocationChanged handlers write
''' changes back to Tag and those boxes. Moving the TrackBar changes factor and redraws every box
''' from its Tag, and BtnSetValue raises GetSettings with the numeric boxes' values.
''' </summary>
Public Class frmDesigner
    Public Event GetSettings As EventHandler
    Dim rc As ResizeableControl
#Region "Variables"
    Private lblWidth As Integer = 0
    Private lblHieght As Integer = 0
    Private DefaultFactor As Double = 3.194888
    ''' <summary>
    ''' Pixels per label unit; every pixel value on PnlLabel is a label-unit value multiplied by
    ''' this, and every Tag value is a pixel value divided by it.
    ''' </summary>
    Private factor As Double = 3.194888
    ''' <summary>
    ''' The box the numeric editors act on; Nothing means the editors change no box.
    ''' </summary>
    Private SelectedPanel As Panel = Nothing
    ''' <summary>
    ''' The box being drawn, set only between MouseDown and MouseUp while drawing mode is on.
    ''' </summary>
    Private NewPanel As Panel = Nothing
    Private pnlStartPosition As Point
    Private pnlEndPosition As Point
    Private CallMove As Boolean = False
#End Region

#Region "Methods"

    Private Sub DrawLable(ByVal Width As Integer, ByVal Height As Integer)
        Try
            ' CInt rounds to nearest, so a width of 50 at the default factor gives 159.7444, which
            ' becomes 160 pixels.
            PnlLabel.Width = CInt(Width * factor)
            PnlLabel.Height = CInt(Height * factor)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Private Sub CreateNewPanel()
        Try
            Dim newPanel As New Panel
            newPanel.BorderStyle = BorderStyle.FixedSingle
            ' pnlStartPosition is in PnlLabel client coordinates, which match the coordinates of a
            ' child added to PnlLabel.
            newPanel.Location = pnlStartPosition
            PnlLabel.Controls.Add(newPanel)
            Me.NewPanel = newPanel
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function MakeTag(ByVal w As Double, ByVal h As Double, ByVal x As Double, ByVal y As Double) As String
        ' Invariant culture keeps the decimal point a period, so it cannot clash with the comma
        ' separator, and Val reads it back the same way in any culture; for example, "50,20|10,5".
        Return String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0},{1}|{2},{3}", w, h, x, y)
    End Function

#End Region

#Region "Events"

    Private Sub frmDesigner_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' While a NumericUpDown has focus, Delete edits its text instead of removing the box.
            If e.KeyCode = Keys.Delete AndAlso Not TypeOf Me.ActiveControl Is NumericUpDown Then
                PnlLabel.Controls.Remove(SelectedPanel)
                If SelectedPanel IsNot Nothing Then SelectedPanel.Dispose()
                SelectedPanel = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call DrawLable(Me.nuWidth.Value, Me.nuHeight.Value)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PnlLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PnlLabel.MouseMove
        Try
            ' Until MouseDown has created NewPanel, the Nothing reference throws and the empty
            ' Catch ignores it.
            If Me.PnlLabel.Cursor = Cursors.Cross Then
                Dim size As New Size
                ' Size is the mouse position minus the box's top-left corner, so the box grows
                ' from where the drag began.
                size.Width = e.Location.X - NewPanel.Location.X
                size.Height = e.Location.Y - NewPanel.Location.Y
                NewPanel.Size = size
            End If


        Catch ex As Exception

        End Try
    End Sub
  
    Private Sub PnlLabel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PnlLabel.MouseUp
        Try
            If Me.PnlLabel.Cursor = Cursors.Cross Then
                AddHandler NewPanel.Click, AddressOf PanelSelected
                AddHandler NewPanel.Resize, AddressOf Me.Pnl_Resize
                AddHandler NewPanel.LocationChanged, AddressOf Me.Pnl_Location_Changed
                NewPanel.Cursor = Cursors.Hand
                NewPanel.AllowDrop = True
                ' Restoring the default cursor ends drawing mode, so a later drag on PnlLabel does
                ' not create another box.
                Me.PnlLabel.Cursor = Cursors.Default
                ' Stores the drawn rectangle in label units so that zooming can rebuild it later.
                NewPanel.Tag = MakeTag(NewPanel.Size.Width / factor, NewPanel.Size.Height / factor, NewPanel.Location.X / factor, NewPanel.Location.Y / factor)
                PanelSelected(NewPanel, Nothing)
                rc = New ResizeableControl(NewPanel)
                ' Clearing NewPanel leaves the finished box owned by PnlLabel's Controls and
                ' detaches it from the drawing handlers.
                NewPanel = Nothing
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub nuWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nuWidth.ValueChanged, nuHeight.ValueChanged
        Try
            Call DrawLable(Me.nuWidth.Value, Me.nuHeight.Value)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar.Scroll
        Try
            ' A TrackBar value of 10 gives DefaultFactor; a value of 20 gives 6.389776.
            factor = DefaultFactor * (TrackBar.Value / 10)
            Call DrawLable(Me.nuWidth.Value, Me.nuHeight.Value)
            For Each ctrl As Control In Me.PnlLabel.Controls
                ' Only exact Panel children are boxes with a Tag to read.
                If ctrl.GetType Is GetType(System.Windows.Forms.Panel) Then
                    Dim size As Size
                    Dim loc As Point
                    ' Boxes are rebuilt from Tag, not from their current pixel size, so rounding
                    ' does not build up over repeated zooms. For example, Tag "50,20|10,5" at
                    ' factor 6.389776 gives size 319x128 and location 64,32.
                    Dim parts() As String = ctrl.Tag.ToString.Split("|")
                    Dim sizes() As String = parts(0).ToString.Split(",")
                    size.Width = Val(sizes(0).ToString) * factor
                    size.Height = Val(sizes(1).ToString) * factor
                    ctrl.Size = size
                    Dim locations() As String = parts(1).ToString.Split(",")
                    loc.X = Val(locations(0).ToString) * factor
                    loc.Y = Val(locations(1).ToString) * factor
                    ctrl.Location = loc
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub pnlDrawBox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlDrawBox.MouseClick
        ' Turns on drawing mode for the next drag on PnlLabel.
        Me.PnlLabel.Cursor = Cursors.Cross

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            Me.PnlLabel.Controls.Remove(Me.SelectedPanel)
            If Me.SelectedPanel IsNot Nothing Then Me.SelectedPanel.Dispose()
            Me.SelectedPanel = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub numpnlWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numPnlHeight.ValueChanged, numpnlWidth.ValueChanged
        Try
            If Not Me.SelectedPanel Is Nothing Then
                Me.SelectedPanel.Width = Me.numpnlWidth.Value * factor
                Me.SelectedPanel.Height = Me.numPnlHeight.Value * factor
                ' Setting Width and Height above raises Pnl_Resize, which writes Tag from rounded
                ' pixels; this line then replaces it with the exact typed values.
                SelectedPanel.Tag = MakeTag(numpnlWidth.Value, numPnlHeight.Value, SelectedPanel.Location.X / factor, SelectedPanel.Location.Y / factor)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub numPnlLocY_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numPnlLocX.ValueChanged, numPnlLocY.ValueChanged
        Try
            If Not Me.SelectedPanel Is Nothing Then
                Dim loc As New Point
                loc.X = Me.numPnlLocX.Value * factor
                loc.Y = Me.numPnlLocY.Value * factor
                Me.SelectedPanel.Location = loc
                ' Runs after the Location assignment so that the exact typed values replace the
                ' Tag written by Pnl_Location_Changed.
                SelectedPanel.Tag = MakeTag(numpnlWidth.Value, numPnlHeight.Value, numPnlLocX.Value, numPnlLocY.Value)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PnlLabel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PnlLabel.MouseDown
        Try
            If Me.PnlLabel.Cursor = Cursors.Cross Then
                ' Cursor.Position is in screen coordinates; PointToClient turns it into PnlLabel
                ' coordinates for the new box's Location.
                pnlStartPosition = PnlLabel.PointToClient(Cursor.Position)
                Me.CreateNewPanel()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnResetAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnResetAll.Click
        Try
            ' Removing controls during the For Each can skip some of them, so the outer loop
            ' repeats the pass until none are left.
            Do While Not Me.PnlLabel.Controls.Count = 0
                For Each ctrl As Panel In Me.PnlLabel.Controls
                    Me.PnlLabel.Controls.Remove(ctrl)
                    ctrl.Dispose()
                Next
            Loop
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnSetValue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSetValue.Click
        Try
            Dim mylist As New List(Of Double)
            ' The listener receives the list as the event sender, in the order X, Y, Width,
            ' Height, in label units.
            mylist.Add(Me.numPnlLocX.Value)
            mylist.Add(Me.numPnlLocY.Value)
            mylist.Add(Me.numpnlWidth.Value)
            mylist.Add(Me.numPnlHeight.Value)
            mylist.TrimExcess()
            RaiseEvent GetSettings(mylist, e)
        Catch ex As Exception
            ShowErrorMessage(ex.Message)
        End Try
    End Sub

    Private Sub PanelSelected(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' While SelectedPanel is Nothing, the value changes below leave the box untouched.
            ' Otherwise each assignment would resize or move the box with partly updated values.
            Me.SelectedPanel = Nothing
            ' Returns every box to the unselected look before the clicked one is highlighted.
            For Each ctrl As Panel In Me.PnlLabel.Controls
                ctrl.Cursor = Cursors.Hand
                ctrl.BackColor = Color.LightGray
            Next
            Dim Pnl As Panel = sender
            Pnl.Cursor = Cursors.SizeAll
            Pnl.BackColor = Color.Gray
            Me.numPnlHeight.Value = (Pnl.Height / factor)
            Me.numpnlWidth.Value = (Pnl.Width / factor)
            Me.numPnlLocX.Value = (Pnl.Location.X / factor)
            Me.numPnlLocY.Value = (Pnl.Location.Y / factor)
            ' Focus leaves the numeric boxes (a panel takes none), so Delete then removes the
            ' selected box.
            Me.TrackBar.Focus()
            Me.SelectedPanel = Pnl

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Pnl_KeyDown(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Pnl_Location_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim pnl As Panel = sender
            ' Keeps each box at least 1 pixel inside PnlLabel's left and top edges; for example, X
            ' = -4 becomes 1. Setting Location again raises this handler once more, which then
            ' passes the check.
            If pnl.Location.X < 1 Then
                Dim loc As New Point
                loc.X = 1
                loc.Y = pnl.Location.Y
                pnl.Location = loc
            End If
            If pnl.Location.Y < 1 Then
                Dim loc As New Point
                loc.X = pnl.Location.X
                loc.Y = 1
                pnl.Location = loc
            End If
            ' Keeps Tag in step with moves made by dragging as well as by the numeric boxes.
            pnl.Tag = MakeTag(pnl.Size.Width / factor, pnl.Size.Height / factor, pnl.Location.X / factor, pnl.Location.Y / factor)
            If pnl Is Me.SelectedPanel Then
                Me.numPnlLocX.Value = (pnl.Location.X / factor)
                Me.numPnlLocY.Value = (pnl.Location.Y / factor)
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Pnl_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Pnl As Panel = sender
            ' Refreshes Tag after any size change so that the next zoom rebuilds the box at its
            ' new size.
            Pnl.Tag = MakeTag(Pnl.Size.Width / factor, Pnl.Size.Height / factor, Pnl.Location.X / factor, Pnl.Location.Y / factor)
            If Pnl Is Me.SelectedPanel Then
                Me.numPnlHeight.Value = (Pnl.Height / factor)
                Me.numpnlWidth.Value = (Pnl.Width / factor)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
