' Plays a video in the Windows Media Player control and ties its position to the points of the
' loaded GPX track, with the OSD form laid over the picture. Two marks, startSync and endSync, are
' set from the video or the log, are read from and saved to a .sync file beside the video, and map
' video seconds onto track point indexes in getSyncTime. Timer1 drives playback: every tenth tick
' refreshes the time bar and label and pushes the mapped point into Main.SyncTime through SyncAll,
' and the ticks between call OSD.UpdateOSD. Play state is read from tsbPlay's text, which is
' "Pause" while playing and "Play" otherwise.
Imports System.Runtime.InteropServices
Imports System.IO
Public Class VirtualOSD

#Region "Declarations"
    ''' <summary>
    ''' Set only by a pause, so the next Play resumes instead of restarting or reloading.
    ''' </summary>
    Private videopaused As Boolean
    Public CorrectTime As Integer
    Private CaptionHeight As Long
    Private BorderWidth As Size
    Private RECT As Rectangle
    Private doNotUpdate As Boolean
    Private Const SM_CYSIZE As Integer = 31
    Public startSync As Double
    Public endSync As Double
    ''' <summary>
    ''' True once the current file has been loaded through URL, so later plays seek instead of
    ''' reloading.
    ''' </summary>
    Private alreadyPlayed As Boolean
    ''' <summary>
    ''' Becomes True once the bar has been seen above 0, so reaching the bar's end is only taken as
    ''' the end of playback after playing began.
    ''' </summary>
    Private playingStarted As Boolean
    ''' <summary>
    ''' Counts Timer1 ticks from 0 to 9; tick 0 does the full refresh and the others only redraw the
    ''' OSD.
    ''' </summary>
    Private timer1counter As Short
    Public NextInterpSyncTime As Integer
#End Region

#Region "Win32 Declarations"
    <DllImport("user32.dll", EntryPoint:="GetWindowRect", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Friend Shared Function GetWindowRect(ByVal hwnd As Integer, ByRef lpRect As Rectangle) As Boolean
    End Function

    ' Use this to retrieve the correct cursor from a system list
    <DllImport("user32.dll", EntryPoint:="GetSystemMetrics", ExactSpelling:=True, CharSet:=CharSet.Auto)> _
    Public Shared Function GetSystemMetrics(ByVal nIndex As Integer) As Integer
    End Function
#End Region

    Private Sub VirtualOSD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        ' Pauses through the Play button handler so the button text, timer and pause flag stay
        ' consistent before the window is hidden.
        If tsbPlay.Text = "Pause" Then tsbPlay_Click(Me, Nothing)
        e.Cancel = True
        Me.Visible = False
        OSD.Visible = False
    End Sub


    Private Sub VirtualOSD_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Position and size are stored for Main only when not minimized, so minimized coordinates
        ' are never kept.
        If Not Me.WindowState = FormWindowState.Minimized Then
            Main.MKOSDPos = Me.Location
            Main.MKOSDSiz = Me.Size
        End If
        SyncOSDOverlay()
    End Sub

    Private Sub tsbOpenVideo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbOpenVideo.Click
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Stops any running playback before the old playlist is cleared.
        If tsbPlay.Text = "Pause" Then tsbStop_Click(Me, Nothing)
        AxWMP.currentPlaylist.clear()
        ' A newly opened file must be loaded through URL on the next Play rather than replayed
        ' from position 0 or resumed from a pause of the old one, even when its sync file fails.
        alreadyPlayed = False
        videopaused = False
        Dim fs As FileStream
        Dim sr As StreamReader
        Try
            ' The bar stays disabled with a placeholder range until Timer1 learns the real
            ' duration.
            tbTime.Enabled = False
            lblTimeCode.Text = "00:00/00:00"
            tbTime.Maximum = 10
            tbTime.Value = 0
            ' Marks live next to the video as <name>.sync, with startSync on the first line and
            ' endSync on the second. A line that doesn't convert to Double throws into the Catch,
            ' which skips the button enabling below.
            If System.IO.File.Exists(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".sync") Then
                fs = New FileStream(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".sync", FileMode.Open, FileAccess.Read)
                sr = New StreamReader(fs)
                startSync = sr.ReadLine()
                endSync = sr.ReadLine()
                ' Playing from the sync mark needs track points to map onto, so the button waits
                ' for a loaded track.
                If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then tsbPlayFromSync.Enabled = True
                sr.Close()
                fs.Close()
            Else
                tsbPlayFromSync.Enabled = False
            End If
            ' Reached only when reading the sync file did not throw, so a bad file leaves the sync
            ' buttons in their previous state.
            btnSyncEnd.Enabled = True
            btnSyncStart.Enabled = True
            tsbSaveSync.Enabled = True
        Catch ex As Exception
            ' The sync file is let go.
            If sr IsNot Nothing Then sr.Close()
        End Try
    End Sub

    Private Sub VirtualOSD_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not Me.WindowState = FormWindowState.Minimized Then
            Main.MKOSDPos = Me.Location
            Main.MKOSDSiz = Me.Size
        End If

        SyncOSDOverlay()
    End Sub


    Private Sub VirtualOSD_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Must come first, because it fills CaptionHeight, which the next line uses; with a
        ' 23-pixel caption the panel moves down 2 pixels.
        SyncOSDOverlay()
        Panel1.Top = Panel1.Top + (25 - CaptionHeight)
        OSD.Visible = False
        ' Shown with this form as owner so the overlay stays above it.
        OSD.Show(Me)
        AxWMP.uiMode = "none"
        AxWMP.Ctlenabled = False
        OSD.Visible = True
    End Sub

    Private Sub tsbPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPlay.Click
        If OpenFileDialog1.FileName = "" Then
            tsbOpenVideo_Click(Me, Nothing)
        End If
        If Not File.Exists(OpenFileDialog1.FileName) Then
            Exit Sub
        End If
        ' Ends playback run by the Player form's timer so two playback sources don't drive the OSD
        ' at once.
        If Player.TimerPlayer.Enabled Then Player.btnStop_Click()
        If tsbPlay.Text = "Play" Then
            ' The button is disabled during DoEvents so a second click can't re-enter this handler
            ' while the media starts.
            tsbPlay.Enabled = False
            Application.DoEvents()
            If videopaused Then
                AxWMP.Ctlcontrols.play()
                videopaused = False
            Else
                If alreadyPlayed Then
                    AxWMP.Ctlcontrols.currentPosition = 0
                    AxWMP.Ctlcontrols.play()
                Else
                    AxWMP.URL = OpenFileDialog1.FileName
                    alreadyPlayed = True
                End If
            End If
            Timer1.Enabled = True
            tsbPlay.Text = "Pause"
            tsbPlay.Enabled = True
        Else
            tsbPlay.Text = "Play"
            AxWMP.Ctlcontrols.pause()
            videopaused = True
            Timer1.Enabled = False
        End If
    End Sub

    Public Sub tsbStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbStop.Click
        If tsbPlay.Text = "Play" Then Exit Sub
        ' The timer is stopped first so a pending tick can't overwrite the reset label and bar.
        Timer1.Enabled = False
        tsbPlay.Text = "Play"
        Application.DoEvents()
        lblTimeCode.Text = "00:00/" & AxWMP.currentMedia.durationString
        AxWMP.Ctlcontrols.stop()
        videopaused = False
        tbTime.Value = 0
        playingStarted = False
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If tsbPlay.Text = "Play" Then Exit Sub
        If doNotUpdate Then Exit Sub
        If AxWMP.currentMedia Is Nothing Then Exit Sub
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If timer1counter > 9 Then timer1counter = 0
        Dim dTime As Double = AxWMP.Ctlcontrols.currentPosition
        Dim Secs As Integer = Math.Truncate(dTime)
        Dim decimals As Double = dTime - Secs
        decimals = decimals * 10
        ' Shortens the next tick by the tenths already past the second. For position 12.34,
        ' decimals becomes 3.4 and the interval CInt(96.6) = 97 ms, so intervals stay between 90
        ' and 100 ms.
        Timer1.Interval = CInt(100 - decimals)

        If timer1counter = 0 Then
            tbTime.Enabled = True
            lblTimeCode.Text = AxWMP.Ctlcontrols.currentPositionString
            lblTimeCode.Text &= "/" & AxWMP.currentMedia.durationString
            tbTime.Maximum = CInt(AxWMP.currentMedia.duration)
            ' A zero duration means the media isn't ready yet, so the rest of the refresh waits
            ' for a later tick.
            If tbTime.Maximum = 0 Then Exit Sub

            tbTime.Value = CInt(AxWMP.Ctlcontrols.currentPosition)
            If tbTime.Value > 0 Then playingStarted = True
            If tbTime.Value = tbTime.Maximum And playingStarted Then
                tsbPlay.Text = "Play"
                playingStarted = False
                Timer1.Enabled = False
            End If
            ' When a range is selected in the grid, reaching its last point seeks back to its
            ' first point offset by startSync, so the range repeats.
            If GridView.firstselected <> 0 Or GridView.lastselected <> 0 Then
                If Main.SyncTime(Me) >= GridView.lastselected Then
                    AxWMP.Ctlcontrols.currentPosition = GridView.firstselected + startSync
                End If
            End If
            SyncAll()
        Else
            ' Ticks 1 to 9 only redraw the OSD, and only once an end mark exists and the sync time
            ' is not negative.
            If Main.SyncTime(Me) >= 0 And endSync > 0 Then OSD.UpdateOSD(CInt(Main.SyncTime(Me)), True, timer1counter)
        End If
        timer1counter += 1
    End Sub

    ''' <summary>
    ''' Moves the common time to the point the video is at and keeps the next second's point for
    ''' the blend between points. Without two different sync points there is no mapping.
    ''' </summary>
    Public Sub SyncAll()
        If endSync = startSync Then Exit Sub
        ' getSyncTime returns 0 while stopped, so the common time resets to the first point.
        Main.SyncTime(Me) = getSyncTime(0)
        NextInterpSyncTime = getSyncTime(1)
    End Sub

    Public Function getSyncTime(ByVal addSecs As Integer) As Integer
        If tsbPlay.Text = "Play" Then Return 0
        Dim NewSyncTime As Integer
        ' Maps linearly so startSync gives point 0 and endSync gives the last point; the
        ' expression reduces to (position + addSecs - startSync) * (N - 1) / (endSync -
        ' startSync). With startSync 10, endSync 110, 201 points and position 60, the result is 50
        ' * 200 / 100 = 100.
        NewSyncTime = (AxWMP.Ctlcontrols.currentPosition + addSecs - startSync) * (100 / (endSync - startSync) * ((Main.MKGPX.trk.trkseg.trkpt.Length - 1) / 100))
        If NewSyncTime < 0 Then NewSyncTime = 0
        ' Clamping keeps the index inside the track array for positions before startSync or after
        ' endSync.
        If NewSyncTime > Main.MKGPX.trk.trkseg.trkpt.Length - 1 Then NewSyncTime = Main.MKGPX.trk.trkseg.trkpt.Length - 1
        Return NewSyncTime

    End Function

    Private Sub GetCaptionBarHeight()
        ' CaptionHeight is read by the Shown handler to shift Panel1.
        CaptionHeight = SystemInformation.CaptionHeight
        BorderWidth = SystemInformation.Border3DSize
        GetWindowRect(CInt(Handle), RECT)
    End Sub

    Private Sub SyncOSDOverlay()
        GetCaptionBarHeight()
        ' The overlay's top is the form's top plus its whole non-client height and the toolbar, so
        ' it starts just below the toolbar over the video.
        OSD.Top = Me.Top + ((Me.Height) - Me.ClientRectangle.Height + ToolStrip1.Height)
        OSD.Width = AxWMP.Width - 2
        OSD.Height = AxWMP.Height
        ' Half the width outside the client area is one side border; a form 816 wide with a client
        ' 800 wide places the overlay 8 pixels in.
        OSD.Left = Me.Left + (Me.Width - Me.ClientRectangle.Width) / 2

    End Sub

    Private Sub tbTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbTime.MouseDown
        ' Suspends Timer1's refresh while the thumb is held, so ticks don't pull it back to the
        ' playing position.
        doNotUpdate = True
    End Sub

    Private Sub tbTime_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbTime.MouseUp
        ' Seeks to the released thumb's value in whole seconds, then lets the timer refresh again.
        AxWMP.Ctlcontrols.currentPosition = tbTime.Value
        doNotUpdate = False
    End Sub

    Private Sub btnSyncStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyncStart.Click
        If tsmVideo.Checked Then
            startSync = AxWMP.Ctlcontrols.currentPosition
        Else
            ' In log mode the mark is the negated current sync point rather than a video position.
            startSync = -Main.SyncTime(Me)
        End If
        ' The asterisk marks unsaved marks; a successful save removes it.
        tsbSaveSync.Text = "Save sync*"
        OSDSync.lblSyncStart.Text = "SyncStart: " & startSync
    End Sub

    Private Sub btnSyncEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyncEnd.Click
        tsbPlayFromSync.Enabled = True
        If tsmVideo.Checked Then
            endSync = AxWMP.Ctlcontrols.currentPosition
        Else
            endSync = Main.SyncTime(Me)
        End If
        tsbSaveSync.Text = "Save sync*"
        OSDSync.lblSyncEnd.Text = "SyncEnd: " & endSync
    End Sub

    Private Sub tsbSaveSync_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSaveSync.Click
        Try
            If AxWMP.URL = "" Then Exit Sub
            ' FileMode.Create overwrites an existing .sync file; the two marks go on separate
            ' lines in the order the open handler reads them.
            Dim fs As New FileStream(Path.GetDirectoryName(OpenFileDialog1.FileName) & "\" & Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName) & ".sync", FileMode.Create, FileAccess.Write)
            Dim sw As New StreamWriter(fs)
            sw.WriteLine(startSync & vbCrLf & endSync)
            sw.Close()
            fs.Close()
            tsbSaveSync.Text = "Save sync"
        Catch ex As Exception
            MsgBox("Error saving sync:" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    Private Sub tbTime_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTime.Scroll
        If doNotUpdate = True And AxWMP.URL <> "" And tsbPlay.Text <> "Play" Then
            ' Resetting the counter makes the next tick do the full refresh right after dragging.
            timer1counter = 0
            ' Minutes and Seconds are TimeSpan components, so 3725 seconds shows as 02:05 with the
            ' hour left out.
            lblTimeCode.Text = Format(TimeSpan.FromSeconds(tbTime.Value).Minutes, "00") & ":" & Format(TimeSpan.FromSeconds(tbTime.Value).Seconds, "00")
            lblTimeCode.Text &= "/" & AxWMP.currentMedia.durationString
        ElseIf tsbPlay.Text = "Play" Then
            lblTimeCode.Text = Format(TimeSpan.FromSeconds(tbTime.Value).Minutes, "00") & ":" & Format(TimeSpan.FromSeconds(tbTime.Value).Seconds, "00")
            lblTimeCode.Text &= "/" & AxWMP.currentMedia.durationString
        End If
    End Sub

    Private Sub tsbPlayFromSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPlayFromSync.Click
        Timer1.Enabled = False
        Dim secs As Integer = Math.Truncate(startSync)
        ' Starts the tick counter at the mark's tenths, e.g. startSync 12.7 gives 7, so OSD
        ' updates line up with the mark.
        timer1counter = (startSync - secs) * 10
        AxWMP.Ctlcontrols.currentPosition = startSync
        If tsbPlay.Text = "Play" Then
            tsbPlay.Text = "Pause"
            If alreadyPlayed Then
                AxWMP.Ctlcontrols.play()
            Else
                AxWMP.URL = OpenFileDialog1.FileName
                alreadyPlayed = True
                ' Loading starts at 0, so the mark is sought again.
                AxWMP.Ctlcontrols.currentPosition = startSync
            End If
        End If
        Timer1.Enabled = True
        lblTimeCode.Text = Format(TimeSpan.FromSeconds(startSync).Minutes, "00") & ":" & Format(TimeSpan.FromSeconds(startSync).Seconds, "00")
        lblTimeCode.Text &= "/" & AxWMP.currentMedia.durationString
    End Sub

    Private Sub lblTimeCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTimeCode.Click
        ' The sync buttons are enabled once a video has been opened, so the sync panel opens only
        ' then.
        If Not btnSyncStart.Enabled Then Exit Sub
        OSDSync.Visible = True
        OSDSync.lblSyncStart.Text = "StartSync: " & startSync
        OSDSync.lblSyncEnd.Text = "EndSync: " & endSync
    End Sub

    Public Sub SyncBarText()
        ' Assigning the Double position rounds it to whole seconds for the bar.
        tbTime.Value = AxWMP.Ctlcontrols.currentPosition
        lblTimeCode.Text = Format(TimeSpan.FromSeconds(tbTime.Value).Minutes, "00") & ":" & Format(TimeSpan.FromSeconds(tbTime.Value).Seconds, "00")
        lblTimeCode.Text &= "/" & AxWMP.currentMedia.durationString
    End Sub

    Private Sub tsddbSyncFrom_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsddbSyncFrom.DropDownItemClicked
        ' Exactly one of the two items stays checked; tsmVideo decides whether marks come from the
        ' video position or from Main.SyncTime.
        If e.ClickedItem.Tag = "Video" Then
            tsmVideo.Checked = True
            tsmLog.Checked = False
        Else
            tsmLog.Checked = True
            tsmVideo.Checked = False
        End If
    End Sub

End Class
