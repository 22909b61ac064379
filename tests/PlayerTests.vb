Imports MK_GPXTool

''' <summary>
''' Checks the Player's playback timer, its loop option, its step buttons and keys, and how a grid
''' range limits its steps.
''' </summary>
Public Class PlayerTests

    <Fact>
    Public Sub PlayMovesOnePointPerTickAndStopsAtTheEndWithoutLoop()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  m.tsbPlayer.PerformClick()
                  Dim p As Player = Forms.Player
                  p.cbLoop.Checked = False
                  ' At one point per tick, playing from the start reaches the last index, 5, and
                  ' stops within 3 seconds.
                  p.btn10.PerformClick()
                  p.btnPlay.PerformClick()
                  Assert.True(p.TimerPlayer.Enabled)
                  Pump(3000, Function() Not p.TimerPlayer.Enabled)
                  Assert.False(p.TimerPlayer.Enabled)
                  Assert.Equal(5L, m.SyncTime(m))
                  Assert.Equal("Player - Trackpoint #6/6", p.Text)
                  ' With loop, the end starts again at the first point.
                  p.cbLoop.Checked = True
                  p.btnPlay.PerformClick()
                  ' Starting from the end, looping wraps to index 0, so reaching 3 means it went
                  ' round.
                  Pump(3000, Function() m.SyncTime(m) = 3)
                  ' A second click on Play pauses, and Stop then goes back to index 0.
                  p.btnPlay.PerformClick()
                  Assert.False(p.TimerPlayer.Enabled)
                  p.btnStop.PerformClick()
                  Assert.Equal(0L, m.SyncTime(m))
              End Sub)
    End Sub

    <Fact>
    Public Sub StepsStayWithinTheTrackOrTheGridRange()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  m.tsbPlayer.PerformClick()
                  Dim p As Player = Forms.Player
                  ' Steps are clamped to the track: +10 from 0 ends at 5, and -10 from 4 ends at
                  ' 0.
                  p.btn10plus.PerformClick()
                  Assert.Equal(5L, m.SyncTime(m))
                  p.btn1minus.PerformClick()
                  Assert.Equal(4L, m.SyncTime(m))
                  p.btn10min.PerformClick()
                  Assert.Equal(0L, m.SyncTime(m))
                  Raise(p, "OnKeyDown", New KeyEventArgs(Keys.PageUp))
                  Assert.Equal(1L, m.SyncTime(m))
                  ' PageUp steps one point, and with Shift it steps ten, clamped to 5.
                  Raise(p, "OnKeyDown", New KeyEventArgs(Keys.PageUp Or Keys.Shift))
                  Assert.Equal(5L, m.SyncTime(m))
                  m.tsbOpenGridView.PerformClick()
                  Forms.GridView.gView.Rows(1).Selected = True
                  ' Rows 1 and 3 form a range. First and Last jump to its ends, and -1 does not
                  ' step below it.
                  Forms.GridView.gView.Rows(3).Selected = True
                  p.btnLast.PerformClick()
                  Assert.Equal(3L, m.SyncTime(m))
                  p.btnFirst.PerformClick()
                  Assert.Equal(1L, m.SyncTime(m))
                  p.btn1minus.PerformClick()
                  Assert.Equal(1L, m.SyncTime(m))
              End Sub)
    End Sub

End Class
