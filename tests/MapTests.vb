Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports MK_GPXTool

''' <summary>
''' The map asks the static-map stand-in (stubs/MapServer) for its images, through a proxy as
''' the program does with http_proxy.
''' </summary>
Public Class MapTests

    ''' <summary>
    ''' One stand-in for all tests: the proxy, once used, stays the one requests go through.
    ''' </summary>
    Shared Sub New()
        ' Port 0 lets the system choose a free port, which is then read back for the proxy
        ' address.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As New Thread(Sub() Global.MapServer.MapServer.Serve(listener))
        ' A background thread does not keep the test process alive after the tests end.
        server.IsBackground = True
        server.Start()
        ' WebRequest uses this proxy by default, so every map request the program makes reaches
        ' the local server.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
    End Sub

    ''' <summary>
    ''' Waits for the first image, then for the one the resize asks for. Pump with a condition
    ''' returns as soon as the condition holds, or after 5 seconds.
    ''' </summary>
    Private Shared Function OpenMap(ByVal m As Main) As Map
        m.tsbOpenCourse.PerformClick()
        Dim map As Map = Forms.Map
        ' A resize of the new window asks for the image once more, half a second later.
        Pump(5000, Function() map.pbCourse.BackgroundImage IsNot Nothing And Not map.isUpdatingMap)
        ' 700 ms covers the half-second delay before the second request.
        Pump(700)
        Pump(5000, Function() map.pbCourse.BackgroundImage IsNot Nothing And Not map.isUpdatingMap)
        Return map
    End Function

    ''' <summary>
    ''' Counts visible, strongly red pixels, sampling every second column and row. A count above
    ''' zero shows the path was drawn.
    ''' </summary>
    Private Shared Function PathPixels(ByVal map As Map) As Integer
        ' Copies the picture box's Image, which must not be Nothing here.
        Dim image As New Bitmap(map.pbCourse.Image)
        Dim count As Integer = 0
        For x As Integer = 0 To image.Width - 1 Step 2
            For y As Integer = 0 To image.Height - 1 Step 2
                Dim c As Color = image.GetPixel(x, y)
                If c.A > 0 And c.R > 200 And c.G < 50 Then count += 1
            Next
        Next
        Return count
    End Function

    <Fact>
    Public Sub TheMapDrawsThePathOverTheMapImageAndTheCopterFollowsTheTime()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  Dim map As Map = OpenMap(m)
                  Dim background As Bitmap = map.pbCourse.BackgroundImage
                  ' The image received is sized to the picture box.
                  Assert.Equal(map.pbCourse.Size, background.Size)
                  ' The pixel at (5,5) tells which style's image arrived.
                  Assert.Equal(Color.FromArgb(70, 84, 70).ToArgb, background.GetPixel(5, 5).ToArgb)
                  Assert.True(PathPixels(map) > 0)
                  Assert.True(map.pbCopterPos.Visible)
                  Dim start As Point = map.pbCopterPos.Location
                  ' ZoomMap reads the level from the text of the menu item it is given.
                  map.ZoomMap(New ToolStripMenuItem("19"), Nothing)
                  Pump(5000, Function() Not map.isUpdatingMap)
                  ' Time 5 is the last of the six points.
                  m.SyncTime(m) = 5
                  ' The log goes north-east: right and up.
                  Assert.True(map.pbCopterPos.Left > start.X)
                  Assert.True(map.pbCopterPos.Top < start.Y)
              End Sub)
    End Sub

    <Fact>
    Public Sub AMapLeftOpenGetsItsImageWhenTheProgramStartsWithALogOnTheCommandLine()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  OpenMap(m)
                  ' A graph view lets the map's resize reload run while the log is being shown.
                  m.ToolStripMenuItemGW1.PerformClick()
                  ' Exit saves the configuration with the map window open, so the next start opens
                  ' it again.
                  m.ExitToolStripMenuItem.PerformClick()
              End Sub)
        RunUI(Sub()
                  ' The command line as the program's start hands it on: My.Application is one per thread.
                  Dim application = Global.MK_GPXTool.My.MyProject.Application
                  ' InternalCommandLine is not public, so it is set by reflection to hand the log
                  ' to the program's start.
                  Dim commandLine = GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                  Dim before = application.CommandLineArgs
                  ' The collection holds the one log path that the start will open.
                  commandLine.SetValue(application, New ObjectModel.ReadOnlyCollection(Of String)({DataFile("flight.gpx")}))
                  Try
                      Dim map As Map = Forms.Map
                      ' A slow start, as the first one on a machine: the reload that the map's new
                      ' size asks for falls due while the log is being shown.
                      AddHandler map.VisibleChanged, Sub() Thread.Sleep(600)
                      ' keepConfig keeps the saved file, so the map opens at start.
                      Dim m As Main = StartMain(keepConfig:=True)
                      Assert.Equal(DataFile("flight.gpx"), m.CurrentGPXFile)
                      Assert.True(map.Visible)
                      ' Waits until the image is in place and no reload is running.
                      Pump(5000, Function() map.pbCourse.BackgroundImage IsNot Nothing And Not map.isUpdatingMap)
                      Assert.Equal(map.pbCourse.Size, map.pbCourse.BackgroundImage.Size)
                      Assert.True(PathPixels(map) > 0)
                  Finally
                      ' Restored in Finally, so later starts on this thread see no log on the
                      ' command line.
                      commandLine.SetValue(application, before)
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub EachMapStyleAsksForItsImageAndNoMapDrawsOnItsBackground()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  Dim map As Map = OpenMap(m)
                  map.SatToolStripMenuItem.PerformClick()
                  Pump(5000, Function() Not map.isUpdatingMap)
                  ' Each style's image has its own pixel at (5,5).
                  Assert.Equal(Color.FromArgb(46, 64, 46).ToArgb, CType(map.pbCourse.BackgroundImage, Bitmap).GetPixel(5, 5).ToArgb)
                  map.MapToolStripMenuItem.PerformClick()
                  Pump(5000, Function() Not map.isUpdatingMap)
                  Assert.Equal(Color.FromArgb(242, 239, 233).ToArgb, CType(map.pbCourse.BackgroundImage, Bitmap).GetPixel(5, 5).ToArgb)
                  map.NoMapToolStripMenuItem.PerformClick()
                  ' With no map, the background image is removed and only a back color shows.
                  Assert.Null(map.pbCourse.BackgroundImage)
                  Assert.Equal(map.backColorNoMap, map.pbCourse.BackColor)
                  map.FullToolStripMenuItem.PerformClick()
                  ' Full redraws the whole path onto the plain background.
                  Assert.True(PathPixels(map) > 0)
                  ' A right click clears the paths.
                  Mouse(map.pbCourse, "OnMouseClick", MouseButtons.Right, 10, 10)
                  Assert.Null(map.pbCourse.Image)
              End Sub)
    End Sub

    <Fact>
    Public Sub AZoomLevelSetsTheGlobeThatCoordinatesAreDrawnOn()
        RunUI(Sub()
                  Dim map As Map = OpenMap(StartWithLog())
                  map.ZoomMap(New ToolStripMenuItem("15"), Nothing)
                  Assert.Equal(15.0, map.zoom)
                  ' The zoom button's text shows the level with an accelerator.
                  Assert.Equal("&Zoom(15)", map.tsbZoom.Text)
                  Dim a As PointF = map.FromCoordinatesToPixel(11.0, 48.0)
                  Dim b As PointF = map.FromCoordinatesToPixel(11.001, 48.0)
                  ' 256 * 2^15 pixels round the globe: 0.001 degrees are 23.3 pixels.
                  Assert.Equal(23.3, b.X - a.X, 0)
                  ' Coordinates come back as latitude then longitude, the reverse of the order
                  ' passed in.
                  Dim back() As Double = map.FromPixelToCoordinates(a)
                  Assert.Equal(48.0, back(0), 3)
                  Assert.Equal(11.0, back(1), 3)
              End Sub)
    End Sub

    <Fact>
    Public Sub PathSettingsTakeEffectAndAreSavedWithTheConfiguration()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  Dim map As Map = OpenMap(m)
                  map.btnSettings.PerformClick()
                  Dim settings As MapSettings = Forms.MapSettings
                  settings.tbSize.Value = 10
                  settings.cbBrightness.Checked = True
                  settings.tbAlpha.Value = 128
                  ' OK applies the size, brightness and alpha to the map.
                  settings.btnOk.PerformClick()
                  Assert.Equal(10, map.maxPathSize)
                  Assert.True(map.Brightness)
                  Assert.Equal(128, map.pathColor.A)
                  ' Closing the main window writes the configuration file, which is checked after
                  ' RunUI returns.
                  m.Close()
              End Sub)
        Assert.Contains(",10,True,False,False,128,255,0,0,", File.ReadAllText(Path.Combine(Application.StartupPath, "MK_GPXTool.ini")))
    End Sub

    <Fact>
    Public Sub ACustomIconBesideTheProgramIsUsedForTheCopter()
        ' The icon file sits beside the program. Its 30 px width is how the test tells it from the
        ' default icon.
        Dim iconFile As String = Path.Combine(Application.StartupPath, "CustomIcon.png")
        Using icon As New Bitmap(30, 30)
            icon.Save(iconFile, Imaging.ImageFormat.Png)
        End Using
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  Forms.Map.CustomToolStripMenuItem.PerformClick()
                  Assert.True(Forms.Map.CustomToolStripMenuItem.Checked)
                  Assert.Equal(30, Forms.Map.pbCopterPos.Image.Width)
                  m.Close()
              End Sub)
        ' Removed before the second start, which keeps the saved choice of Custom.
        File.Delete(iconFile)
        ' Without the file Custom cannot be chosen, and a saved choice of it takes the default icon.
        RunUI(Sub()
                  StartMain(keepConfig:=True)
                  Assert.False(Forms.Map.CustomToolStripMenuItem.Enabled)
                  ' The saved Custom choice falls back to Quad.
                  Assert.True(Forms.Map.QuadToolStripMenuItem.Checked)
              End Sub)
    End Sub

    <Fact>
    Public Sub AOnePointLogDrawsItsPathAndWaypoints()
        Dim text As String = File.ReadAllText(DataFile("flight.gpx"))
        Dim log As String = Path.Combine(Path.GetTempPath(), "one-" & Guid.NewGuid.ToString("N") & ".gpx")
        ' Keeps the text up to the end of the first track point, then everything after the last
        ' one, which leaves a log of one point.
        File.WriteAllText(log, text.Substring(0, text.IndexOf("</trkpt>") + "</trkpt>".Length) & text.Substring(text.LastIndexOf("</trkpt>") + "</trkpt>".Length))
        RunUI(Sub()
                  Dim m As Main = StartWithLog(log)
                  Dim map As Map = OpenMap(m)
                  ' The full path is drawn to its end, so the load finishes.
                  Assert.True(map.FullToolStripMenuItem.Checked)
                  ' A hidden progress bar shows the load has finished.
                  Assert.False(map.tsLoadProgress.Visible)
                  map.tsbDrawWaypoints.PerformClick()
                  ' Drawing the waypoints produces an image even for a single point.
                  Assert.NotNull(map.pbCourse.Image)
              End Sub)
        File.Delete(log)
    End Sub

End Class
