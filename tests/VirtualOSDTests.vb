Imports MK_GPXTool

Public Class VirtualOSDTests

    ''' <summary>
    ''' A video file as far as its RIFF main header goes: 40 ms per frame, 250 frames, 10 s. Videos
    ''' go to a folder that stays: Mono's file dialog can hang closing over a folder of pictures,
    ''' and it opens next in the folder it was last in.
    ''' </summary>
    Private Shared Function WriteVideo() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "mkgpx-videos")
        Directory.CreateDirectory(folder)
        Dim video As String = Path.Combine(folder, "flight-" & Guid.NewGuid.ToString("N") & ".avi")
        Using w As New BinaryWriter(File.Create(video))
            w.Write("RIFF".ToCharArray) : w.Write(4 + 12 + 8 + 56) : w.Write("AVI ".ToCharArray)
            w.Write("LIST".ToCharArray) : w.Write(4 + 8 + 56) : w.Write("hdrl".ToCharArray)
            w.Write("avih".ToCharArray) : w.Write(56)
            w.Write(40000) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(250)
            w.Write(New Byte(35) {})
        End Using
        Return video
    End Function

    Private Shared Function OpenVideo(ByVal m As Main, ByVal video As String) As VirtualOSD
        m.OpenOSDToolStripMenuItem.PerformClick()
        Pump()
        Dim osd As VirtualOSD = Forms.VirtualOSD
        AnswerFileDialog(osd.OpenFileDialog1, video)
        osd.tsbOpenVideo.PerformClick()
        Return osd
    End Function

    <Fact>
    Public Sub AVideoSyncedToTheLogMovesTheCommonTimeWhilePlaying()
        Dim video As String = WriteVideo()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  Dim osd As VirtualOSD = OpenVideo(m, video)
                  Assert.True(osd.Visible)
                  Assert.True(Forms.OSD.Visible)
                  Assert.True(osd.btnSyncStart.Enabled)
                  osd.tsbPlay.PerformClick()
                  Assert.Equal("Pause", osd.tsbPlay.Text)
                  Assert.Equal("00:10", osd.AxWMP.currentMedia.durationString)
                  osd.tsbPlay.PerformClick()
                  osd.AxWMP.Ctlcontrols.currentPosition = 1
                  osd.btnSyncStart.PerformClick()
                  osd.AxWMP.Ctlcontrols.currentPosition = 6
                  osd.btnSyncEnd.PerformClick()
                  Assert.True(osd.tsbSaveSync.Enabled)
                  osd.tsbSaveSync.PerformClick()
                  Assert.Equal("Save sync", osd.tsbSaveSync.Text)
                  m.tsbOpenGridView.PerformClick()
                  ' Points 0 to 5 lie on video seconds 1 to 6.
                  osd.tsbPlayFromSync.PerformClick()
                  Pump(4000, Function() m.SyncTime(m) >= 2)
                  Assert.InRange(m.SyncTime(m), 2L, 3L)
                  Assert.True(Forms.GridView.gView.Rows(CInt(m.SyncTime(m))).Selected)
                  Assert.NotNull(Forms.OSD.pbOSD.Image)
                  ' Closing pauses and hides the video and the overlay.
                  osd.Close()
                  Assert.False(osd.Visible)
                  Assert.False(Forms.OSD.Visible)
                  Assert.Equal("Play", osd.tsbPlay.Text)
              End Sub)
        Assert.Equal({"1", "6"}, File.ReadAllLines(Path.ChangeExtension(video, ".sync")))
        ' Opening the video again reads its sync points back.
        RunUI(Sub()
                  Dim osd As VirtualOSD = OpenVideo(StartWithLog(), video)
                  Assert.Equal(1.0, osd.startSync)
                  Assert.Equal(6.0, osd.endSync)
                  Assert.True(osd.tsbPlayFromSync.Enabled)
                  ' Playing from the mark first loads the video there.
                  osd.tsbPlayFromSync.PerformClick()
                  Assert.InRange(osd.AxWMP.Ctlcontrols.currentPosition, 1.0, 1.5)
                  osd.tsbPlay.PerformClick()
                  ' The sync detail moves each point by a tenth and seeks by 0.05 s while paused.
                  Raise(osd.lblTimeCode, "OnClick", EventArgs.Empty)
                  Dim detail As OSDSync = Forms.OSDSync
                  Assert.True(detail.Visible)
                  detail.btnSynStartUp100.PerformClick()
                  detail.btnSynEndDown100.PerformClick()
                  Assert.Equal("Sync difference: 4.8", detail.lblSyncDiff.Text)
                  Assert.Equal("Save sync*", osd.tsbSaveSync.Text)
                  osd.tsbPlay.PerformClick()
                  osd.tsbPlay.PerformClick()
                  osd.AxWMP.Ctlcontrols.currentPosition = 2
                  detail.btnSeekPlus.PerformClick()
                  Assert.Equal(2.05, osd.AxWMP.Ctlcontrols.currentPosition, 3)
                  ' Another video whose sync file does not read is played from its file.
                  Dim other As String = WriteVideo()
                  File.WriteAllLines(Path.ChangeExtension(other, ".sync"), {"start", "end"})
                  AnswerFileDialog(osd.OpenFileDialog1, other)
                  osd.tsbOpenVideo.PerformClick()
                  osd.tsbPlay.PerformClick()
                  Assert.Equal(other, osd.AxWMP.URL)
                  File.Delete(other)
                  File.Delete(Path.ChangeExtension(other, ".sync"))
              End Sub)
        File.Delete(video)
        File.Delete(Path.ChangeExtension(video, ".sync"))
    End Sub

End Class
