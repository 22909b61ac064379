''' <summary>
''' A playback window that steps the shared track-point index Main.SyncTime, either on a timer or
''' from buttons and keys. Every change of position goes through MoveTo, which clamps the index into
''' FirstPoint..LastPoint: the GridView selection when either of its ends is nonzero, otherwise the
''' whole track. Each timer tick advances one point, and at the end it either wraps or stops,
''' depending on cbLoop. Play toggles the timer and first stops the VirtualOSD player. The speed
''' buttons change the timer interval and show the rate in points per second, while the mouse
''' handlers swap button images for the rest, hover and pressed looks.
''' </summary>
Public Class Player
    Dim IsPause As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' These handlers are wired here rather than through Handles clauses, so without these
        ' lines the timer and the navigation buttons would do nothing.
        AddHandler TimerPlayer.Tick, AddressOf TimerPlayer_Tick
        AddHandler btnPlay.Click, AddressOf btnPlay_Click
        AddHandler btnFirst.Click, AddressOf btnFirst_Click
        AddHandler btn10min.Click, AddressOf btn10min_Click
        AddHandler btn10plus.Click, AddressOf btn10plus_Click
        AddHandler btnLast.Click, AddressOf btnLast_Click
        AddHandler btnStop.Click, AddressOf btnStop_Click
        AddHandler btn1plus.Click, AddressOf btn1plus_Click
        AddHandler btn1minus.Click, AddressOf btn1minus_Click
    End Sub

    ''' <summary>
    ''' First and last point to play: GridView's range when one is selected, else the whole track.
    ''' </summary>
    Private Function FirstPoint() As Long
        ' A selection counts as present when either end is nonzero, so a selection whose ends are
        ' both 0 is treated as no selection and the whole track plays.
        If GridView.firstselected <> 0 Or GridView.lastselected <> 0 Then Return GridView.firstselected
        Return 0
    End Function

    Private Function LastPoint() As Long
        If GridView.firstselected <> 0 Or GridView.lastselected <> 0 Then Return GridView.lastselected
        ' With no selection on a 120-point track this returns 119, the last index.
        Return Main.MKGPX.trk.trkseg.trkpt.Length - 1
    End Function

    ''' <summary>
    ''' Moves the common time to point, kept within the points to play.
    ''' </summary>
    Private Sub MoveTo(ByVal point As Long)
        ' The guard has to come first, because LastPoint reads Length from this array.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        ' With a selection of 20..50, a step to 55 becomes 50 and a step to 15 becomes 20, so the
        ' relative buttons can never leave the range.
        If point < FirstPoint() Then point = FirstPoint()
        If point > LastPoint() Then point = LastPoint()
        ' Every tick, button and key in this form changes the shared position only through this
        ' assignment.
        Main.SyncTime(Me) = point
    End Sub

    Private Sub TimerPlayer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' If the track disappears while playing, the timer is switched off; MoveTo inside
        ' btnStop_Click then returns without moving.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            btnStop_Click()
            Exit Sub
        End If
        ' Using >= also catches a position beyond LastPoint, such as after the selection was
        ' narrowed.
        If Main.SyncTime(Me) >= LastPoint() Then
            ' At the end playing starts again at the first point with loop, else it stops.
            If cbLoop.Checked Then
                MoveTo(FirstPoint())
            Else
                ' Playback stops on the last point and the icon goes back to its resting Play
                ' look.
                TimerPlayer.Enabled = False
                btnPlay.Image = My.Resources.Play_n
            End If
        Else
            ' One point per tick, so an interval of 200 ms plays 5 points per second.
            MoveTo(Main.SyncTime(Me) + 1)
        End If
    End Sub

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A press while running pauses in place without moving the position; the hover image is
        ' used because the pointer is over the button.
        If TimerPlayer.Enabled Then
            TimerPlayer.Enabled = False
            btnPlay.Image = My.Resources.Play_h
            Exit Sub
        End If
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        ' Only one player drives the common time.
        If VirtualOSD.tsbPlay.Text = "Pause" Then VirtualOSD.tsbStop_Click(Me, Nothing)
        ' Starting from the end of the range or from before it rewinds to the first point, so Play
        ' after a finished run starts over, while a position inside the range resumes where it is.
        If Main.SyncTime(Me) >= LastPoint() Or Main.SyncTime(Me) < FirstPoint() Then MoveTo(FirstPoint())
        TimerPlayer.Enabled = True
        btnPlay.Image = My.Resources.Pause_h
    End Sub

    ''' <summary>
    ''' The optional parameters let the tick handler and other forms call this without arguments.
    ''' </summary>
    Public Sub btnStop_Click(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        TimerPlayer.Enabled = False
        btnPlay.Image = My.Resources.Play_n
        MoveTo(FirstPoint())
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveTo(FirstPoint())
    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveTo(LastPoint())
    End Sub

    Private Sub btn1plus_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The step is relative to the current shared position, so on the last point this leaves
        ' the position unchanged.
        MoveTo(Main.SyncTime(Me) + 1)
    End Sub

    Private Sub btn1minus_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveTo(Main.SyncTime(Me) - 1)
    End Sub

    Private Sub btn10plus_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveTo(Main.SyncTime(Me) + 10)
    End Sub

    Private Sub btn10min_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MoveTo(Main.SyncTime(Me) - 10)
    End Sub

    Private Sub btnPlay_MouseDown() Handles btnPlay.MouseDown
        ' The image follows the timer state, with the pressed look of Play or of Pause.
        If TimerPlayer.Enabled = False Then
            btnPlay.Image = My.Resources.Play_s
        Else
            btnPlay.Image = My.Resources.Pause_s
        End If
    End Sub

    Private Sub btnPlay_MouseEnter() Handles btnPlay.MouseUp, btnPlay.MouseEnter
        If TimerPlayer.Enabled = False Then
            btnPlay.Image = My.Resources.Play_h
        Else
            btnPlay.Image = My.Resources.Pause_h
        End If
    End Sub

    Private Sub btnPlay_MouseLeave() Handles btnPlay.MouseLeave
        If TimerPlayer.Enabled = False Then
            btnPlay.Image = My.Resources.Play_n
        Else
            btnPlay.Image = My.Resources.Pause_n
        End If
    End Sub

    Private Sub btnMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMinus.Click
        ' There is no upper limit; going from 200 to 300 ms changes the label from 5.00 to 3.33 /
        ' sec.
        TimerPlayer.Interval += 100
        lblSpd.Text = "Speed: " & Format(Math.Round((1000 / TimerPlayer.Interval), 2), "0.00") & " / sec"
    End Sub

    Private Sub btnPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlus.Click
        ' The 100 ms floor keeps the interval positive, which caps playback at 10 points per
        ' second.
        If TimerPlayer.Interval > 100 Then
            TimerPlayer.Interval -= 100
        End If
        lblSpd.Text = "Speed: " & Format(Math.Round((1000 / TimerPlayer.Interval), 2), "0.00") & " / sec"
    End Sub
    Public Sub UpdatePlayer()
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Return

        If GridView.firstselected <> 0 Or GridView.lastselected <> 0 Then
            ' Indices are shown 1-based: position 24 with a selection of 20..50 reads "Trackpoint
            ' #25/21-51".
            Me.Text = "Player - Trackpoint #" & Main.SyncTime(Me) + 1 & "/" & GridView.firstselected + 1 & "-" & GridView.lastselected + 1
        Else
            Me.Text = "Player - Trackpoint #" & Main.SyncTime(Me) + 1 & "/" & Main.MKGPX.trk.trkseg.trkpt.Length
        End If
    End Sub

    Private Sub Player_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        ' Cancelling keeps the form and its timer settings, so it can be shown again later.
        e.Cancel = True
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' One handler serves the form and all its controls, so the keys work whichever control has
    ''' focus.
    ''' </summary>
    Private Sub Player_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, btnPlay.KeyDown, btnFirst.KeyDown, btn10min.KeyDown, btn10plus.KeyDown, btnLast.KeyDown, btnMinus.KeyDown, btnPlus.KeyDown, btnStop.KeyDown, cbLoop.KeyDown, btn1plus.KeyDown, btn1minus.KeyDown, btn1.KeyDown, btn5.KeyDown, btn10.KeyDown
        If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Add Then
            ' Shift alone, or Caps Lock being on, selects the 10-point step; Ctrl+Shift fails the
            ' exact Modifiers comparison and falls back to 1.
            If e.Modifiers = Keys.Shift Or sender.IsKeyLocked(Keys.Capital) Then
                btn10plus_Click(Me, Nothing)
            Else
                btn1plus_Click(Me, Nothing)
            End If
        ElseIf e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Subtract Then
            If e.Modifiers = Keys.Shift Or sender.IsKeyLocked(Keys.Capital) Then
                btn10min_Click(Me, Nothing)
            Else
                btn1minus_Click(Me, Nothing)
            End If
        End If
    End Sub

    Private Sub Player_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' A minimized form reports a location far off screen, so only a visible position is kept.
        If Me.WindowState <> FormWindowState.Minimized Then
            Main.MKPlayerPos = Me.Location
        End If
    End Sub

    Private Sub btnStop_MouseDown() Handles btnStop.MouseDown
        ' The Stop, First and Last buttons use the same pressed, hover and rest images as Play,
        ' without the state check.
        btnStop.Image = My.Resources.Stop_s
    End Sub

    Private Sub btnStop_MouseEnter() Handles btnStop.MouseUp, btnStop.MouseEnter
        btnStop.Image = My.Resources.Stop_h
    End Sub

    Private Sub btnStop_MouseLeave() Handles btnStop.MouseLeave
        btnStop.Image = My.Resources.Stop_n
    End Sub

    Private Sub btnFirst_MouseDown() Handles btnFirst.MouseDown
        btnFirst.Image = My.Resources.RR_s
    End Sub

    Private Sub btnFirst_MouseEnter() Handles btnFirst.MouseUp, btnFirst.MouseEnter
        btnFirst.Image = My.Resources.RR_h
    End Sub

    Private Sub btnFirst_MouseLeave() Handles btnFirst.MouseLeave
        btnFirst.Image = My.Resources.RR_n
    End Sub

    Private Sub btnLast_MouseDown() Handles btnLast.MouseDown
        btnLast.Image = My.Resources.FF_s
    End Sub

    Private Sub btnLast_MouseEnter() Handles btnLast.MouseUp, btnLast.MouseEnter
        btnLast.Image = My.Resources.FF_h
    End Sub

    Private Sub btnLast_MouseLeave() Handles btnLast.MouseLeave
        btnLast.Image = My.Resources.FF_n
    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        ' The presets set 1000, 200 and 100 ms, which give 1, 5 and 10 points per second.
        TimerPlayer.Interval = 1000
        lblSpd.Text = "Speed: " & Format(Math.Round((1000 / TimerPlayer.Interval), 2), "0.00") & " / sec"
    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        TimerPlayer.Interval = 200
        lblSpd.Text = "Speed: " & Format(Math.Round((1000 / TimerPlayer.Interval), 2), "0.00") & " / sec"
    End Sub

    Private Sub btn10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn10.Click
        TimerPlayer.Interval = 100
        lblSpd.Text = "Speed: " & Format(Math.Round((1000 / TimerPlayer.Interval), 2), "0.00") & " / sec"
    End Sub

End Class
