Imports MK_GPXTool

''' <summary>
''' Tests that read GPX logs into MKGPX and check the statistics, the status line and the handling
''' of damaged, broken-off and foreign files.
''' </summary>
Public Class GpxReaderTests

    <Fact>
    Public Sub ALogOpenedFromTheMenuIsReadPointByPointAndItsStatisticsShown()
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  ' The open dialog is answered with the test file before the menu item opens it.
                  AnswerFileDialog(m.OpenGPXFileDialog, DataFile("flight.gpx"))
                  m.LoadGPXFileToolStripMenuItem.PerformClick()
                  Dim pts = m.MKGPX.trk.trkseg.trkpt
                  Assert.Equal(6, pts.Length)
                  Assert.Equal("FC HW:2.1 SW:0.88m + NC HW:2.0 SW:0.88m", m.MKGPX.metatata.desc)
                  Assert.Equal("NC HW:2.0 SW:0.88m", m.MKGPX.creator)
                  ' Latitude stays the text of the file, sign included, while elevation is parsed
                  ' as a number.
                  Assert.Equal("+48.1235567", pts(1).lat)
                  Assert.Equal(526.1, pts(1).ele)
                  ' The UTC time in the file comes back converted to local time.
                  Assert.Equal(New DateTime(2012, 6, 1, 10, 11, 13, DateTimeKind.Utc).ToLocalTime, pts(1).time)
                  ' Both parts of Altimeter are kept as strings, the quotes around N included.
                  Assert.Equal({"260", "'N'"}, pts(1).ext.Altimeter)
                  Assert.Equal(15.7, pts(1).ext.Voltage)
                  ' MotorCurrent always has twelve entries; motors the log does not name are 0.
                  Assert.Equal(New Short() {31, 30, 32, 29, 0, 0, 0, 0, 0, 0, 0, 0}, pts(1).ext.MotorCurrent)
                  Assert.Equal({"0x03", "0x02"}, pts(1).ext.FCFlags2)
                  Assert.Equal("007", pts(3).ext.ErrorCode)
                  Assert.False(m.BadGPXFile)
                  ' The error code "007" is counted as error 7 and reported with its text.
                  Assert.Contains("Error ""RC Signal lost"" (7) occured 1 times!", m.txtStats.Text)
                  ' Right after loading, the common time is point 0.
                  Assert.Equal(0L, m.SyncTime(m))
                  ' The status line is set after the load, so the UI is pumped until it shows the
                  ' path.
                  Pump(1500, Function() m.tslblStatus.Text = DataFile("flight.gpx"))
                  Assert.Equal(DataFile("flight.gpx"), m.tslblStatus.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub ALogThatBreaksOffKeepsThePointsBeforeTheBreak()
        RunUI(Sub()
                  Dim m As Main = StartWithLog("brokenoff.gpx")
                  ' A log that stops mid-file keeps the three points read before the break and is
                  ' marked as corrupt.
                  Assert.True(m.corruptGPXLoaded)
                  Assert.Equal(3, m.MKGPX.trk.trkseg.trkpt.Length)
                  Assert.Contains("Corrupt GPX file end detected!", m.txtStats.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub ADamagedPointIsLeftOutAndReportedWithItsTime()
        RunUI(Sub()
                  Dim m As Main = StartWithLog("damaged.gpx")
                  ' The damaged point is dropped and the report names the GPS time where it was
                  ' found.
                  Assert.Equal(3, m.MKGPX.trk.trkseg.trkpt.Length)
                  Assert.Contains("Problem #1 found at GPS time: 2012-06-01T10:11:14.0Z", m.txtStats.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub AFileThatIsNoSuchLogIsReportedAsNotSupported()
        RunUI(Sub()
                  Dim m As Main = StartWithLog("notalog.gpx")
                  Assert.True(m.BadGPXFile)
                  ' A file that is not such a log gives no point array at all, not an empty one.
                  Assert.Null(m.MKGPX.trk.trkseg.trkpt)
                  Assert.StartsWith("GPX file is not supported or corrupt!", m.txtStats.Text)
                  Assert.Contains("Latest supported firmware: 0.88m", m.txtStats.Text)
                  ' The status line marks the file as bad ahead of its path.
                  Assert.Equal("(Bad GPX file) " & DataFile("notalog.gpx"), m.tslblStatus.Text)
              End Sub)
    End Sub

End Class
