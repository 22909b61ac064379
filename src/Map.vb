''' <summary>
''' Shows a loaded GPS track over a static map image fetched from the Google static map service,
''' with a copter icon turned to its compass heading and placed at the track point chosen by
''' Main.SyncTime. UpdateMap finds the track's bounding box and centre, sets the zoom through
''' AutoZoom or NewZoom, and calls tsbReload_Click, which requests the image asynchronously.
''' pbCourse_LoadCompleted then moves the image into the background and calls UpdatePos. UpdatePos
''' projects coordinates to pixels around the map centre and passes them to UpdatePath or
''' UpdateFullPath, which draw on pbCourse.Image above that background. The flags isUpdatingMap,
''' mapLoaded, FullMapDrawn and zoomedOrMoved hold drawing back while a load runs, and one-shot
''' timers put off reloads after resizing, dragging and zooming.
''' </summary>
Public Class Map
    Private CustomIcon As Image 'Custom copter icon
    Private ReadOnly PixelTileSize As Double 'Tile size in pixels
    Private ReadOnly RadiansToDegreesRatio As Double
    Private ReadOnly DegreesToRadiansRatio As Double
    ''' <summary>
    ''' Origin of the projected globe in pixels, set by NewZoom to half the globe size on both axes;
    ''' FromCoordinatesToPixel and FromPixelToCoordinates both measure from it.
    ''' </summary>
    Private PixelGlobeCenter As PointF 'Center pixel of the Globe
    Private XPixelsToDegreesRatio As Double 'Horizontal pixels per degree
    Private YPixelsToRadiansRatio As Double 'Vertical pixels per radian
    ''' <summary>
    ''' Set just before LoadAsync and cleared in pbCourse_LoadCompleted; while it is True, UpdatePos
    ''' and UpdatePath return at once, and so does UpdateMap unless No map is checked.
    ''' </summary>
    Public isUpdatingMap As Boolean 'Is there any updating operation running?
    ''' <summary>
    ''' Centre of the map in degrees. UpdateMap sets it to the middle of the bounding box, mouse
    ''' dragging and the wheel shift it, and every track point is placed by its pixel offset from
    ''' this centre.
    ''' </summary>
    Private avgLat As Double 'Average latitude (Map center)
    Private avgLon As Double 'Average longitude (Map center)
    Private minlat As Double 'Minimum latitude
    Private minlon As Double 'Minimum longitude
    Private maxlat As Double 'Maximum latitude
    Private maxlon As Double 'Maximum longitude
    ''' <summary>
    ''' Map_SizeChanged saves the centre here when the window is minimized; if both values are -1,
    ''' the next non-minimized size change reloads even when the size is unchanged.
    ''' </summary>
    Public lastavglat As Double 'Old average latitude
    Public lastavglon As Double 'Old average longitude
    Public lastsize As Size 'Last size of course picturebox
    Public zoom As Double 'Zoom factor of the map
    ''' <summary>
    ''' Number of trail segments held in the ring buffers; -1 means the trail has not started, and
    ''' both tsbReload_Click and a right click reset it to -1.
    ''' </summary>
    Private indexcount As Integer 'Current count of color array
    ''' <summary>
    ''' Ring-buffer slot that the next trail point is written to; it wraps to 0 once it passes the
    ''' trail length.
    ''' </summary>
    Private lastindex As Long 'Current last index
    ''' <summary>
    ''' In Trail mode, slots 0 to the trail length form a ring of recent points. The other modes use
    ''' only slot 0, which holds the previous point, and UpdateMap sets every slot to -999 to mark
    ''' that no previous point exists.
    ''' </summary>
    Private lastx() As Integer 'Last X Value on course image
    Private lasty() As Integer 'Last Y Value on course image
    Private lastcolor() As Color 'Last color of track
    Private lastpsize() As Integer 'Last pathsize
    ''' <summary>
    ''' Zero gives a fixed pen width of 2; any other value is scaled by speed or altitude in
    ''' UpdatePath and UpdateFullPath.
    ''' </summary>
    Public maxPathSize As Integer 'Maximum size of the path
    Public Brightness As Boolean 'Adjust Brightness of path
    Public pathColor As Color 'The color of the path
    Public backGrColor As Color 'Background color for map
    Public backColorNoMap As Color 'Backcolor for No Map
    Public swapAltSpeedSettings As Boolean 'Option to swap Altitude / Speed scale for path
    Public InvertBrightness As Boolean 'Invert brightness of path
    ''' <summary>
    ''' In Full path mode, UpdatePath draws the whole path once and sets this flag, then skips
    ''' drawing until a reload, zoom, move or resize clears it.
    ''' </summary>
    Public FullMapDrawn As Boolean
    ''' <summary>
    ''' Rotation angle in degrees for the loading animation, stepped by 10 and wrapped back to 0.
    ''' </summary>
    Private rotateCopter As Integer 'Value to rotate copter in TimerCopterTurn
    Public mapLoaded As Boolean 'TRUE if initial map has been loaded
    ''' <summary>
    ''' Pointer position at the previous drag step in pbCourse pixels; each MouseMove applies only
    ''' the distance from here.
    ''' </summary>
    Private mousemoved As Point
    ''' <summary>
    ''' Set by dragging and by the wheel so that the next UpdatePos redraws the whole path instead
    ''' of adding one segment from stale end points.
    ''' </summary>
    Private zoomedOrMoved As Boolean
    Private MouseEntered As Boolean 'Flag if status strip has to be displayed

    Public Sub New()
        InitializeComponent()
        PixelTileSize = 256
        RadiansToDegreesRatio = 180 / Math.PI
        DegreesToRadiansRatio = Math.PI / 180
        ' Slots 0 to 60 hold the trail, the longest trail length being 60.
        ReDim lastx(60)
        ReDim lasty(60)
        ReDim lastcolor(60)
        ReDim lastpsize(60)
    End Sub

    ''' <summary>
    ''' Sets the globe for a zoom level: a Mercator globe of PixelTileSize * 2 ^ zoom pixels.
    ''' </summary>
    Private Sub NewZoom(ByVal zoom As Double)
        ' Example: zoom 10 gives a globe of 256 * 1024 = 262144 pixels, 728.18 pixels per degree
        ' of longitude, 41721.5 pixels per radian of projected latitude, and a centre at (131072,
        ' 131072).
        Dim pixelGlobeSize As Double = PixelTileSize * Math.Pow(2, zoom)
        XPixelsToDegreesRatio = pixelGlobeSize / 360
        YPixelsToRadiansRatio = pixelGlobeSize / (2 * Math.PI)
        PixelGlobeCenter = New PointF(CSng(pixelGlobeSize / 2), CSng(pixelGlobeSize / 2))
    End Sub

    ''' <summary>
    ''' Reload current Map image
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReload.Click
        'Check if any Track is loaded
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            ' The request is centred on avgLat/avgLon, which UpdateMap takes from the track, so
            ' without track points nothing is requested.
            Exit Sub
        End If

        'Reset last color index
        indexcount = -1

        Dim avgla As String
        Dim avglo As String
        Dim paramMapStyle As String

        'No global map mode?
        mapLoaded = False 'Reset InitialMapLoaded Flag to not draw paths before load is not finished
        ' In No map mode no image is requested; mapLoaded is set at once and the path is drawn on
        ' the plain back colour.
        If NoMapToolStripMenuItem.Checked = True Then
            pbCopterPos.Visible = True
            pbCourse.BackgroundImage = Nothing 'Delete map background
            mapLoaded = True
            UpdatePos()
            Exit Sub
        End If

        'Create parameters for google api
        avgla = avgLat
        avgla = avgla.Substring(0, avgla.Length - 1).Replace("+", "").Replace(",", ".")
        avglo = avgLon
        avglo = avglo.Substring(0, avglo.Length - 1).Replace("+", "").Replace(",", ".")

        ' The progress bar is advanced by pbCourse_LoadProgressChanged and hidden again in
        ' pbCourse_LoadCompleted.
        tslblStatus.Text = "Loading Image"
        tsLoadProgress.Value = 0
        tsLoadProgress.Visible = True

        ' Raised before the request so that position and path updates are held back until
        ' LoadCompleted has put the new image in place.
        isUpdatingMap = True

        'Determine mapstyle
        If SatToolStripMenuItem.Checked Then
            paramMapStyle = "satellite"
        ElseIf MapToolStripMenuItem.Checked Then
            paramMapStyle = "roadmap"
        ElseIf TerrainToolStripMenuItem.Checked Then
            paramMapStyle = "terrain"
        Else
            paramMapStyle = "hybrid"
        End If

        ' Map_SizeChanged compares against this size to decide whether a resize needs a new
        ' map.
        lastsize = pbCourse.Size

        ' The icon is set at the centre of the picture, 12 pixels up and to the left; UpdatePos
        ' places it with the same offset.
        pbCopterPos.Left = pbCourse.Width / 2 - 12
        pbCopterPos.Top = pbCourse.Height / 2 - 12
        pbCopterPos.Visible = True
        ' The spinning icon shows that a load is running; pbCourse_LoadCompleted stops the timer.
        TimerCopterTurn.Enabled = True

        Me.UseWaitCursor = True

        'Background image for window dragging
        pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height)

        Try
            ' The URL carries the centre, the zoom, the picture box size in pixels and the map
            ' type, for example "&zoom=15&size=640x480". For map styles the size is at most 640 by
            ' 640 because RestrictSize caps it. LoadAsync returns at once, and the result arrives
            ' in pbCourse_LoadCompleted.
            pbCourse.LoadAsync("http://maps.google.com/maps/api/staticmap?center=" + avgla + "," + avglo + "&zoom=" & zoom & "&size=" & pbCourse.Width & "x" & pbCourse.Height & "&maptype=" & paramMapStyle & "&sensor=true")
        Catch ex As NotSupportedException
            ' Mono loads one image at a time, so this request is asked again 1 s later.
            TimerReloadMap.Enabled = False
            TimerReloadMap.Enabled = True
        End Try

        ' Cleared so that Full path mode draws the whole path again over the new map.
        FullMapDrawn = False

    End Sub

    Private Sub Map_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True 'Cancel close
        Visible = False 'and hide instead
    End Sub

    ''' <summary>
    ''' Runs when the user finishes resizing or moving the window. The position and size are saved
    ''' in Main only while the window is not minimized.
    ''' </summary>
    Private Sub Map_ResizeMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        TimerResize.Enabled = False
        If Me.WindowState <> FormWindowState.Minimized Then
            Main.MKCoursePos = Me.Location
            Main.MKCourseSiz = Me.Size
        End If
    End Sub

    ''' <summary>
    ''' Auto zoom function for map image
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutoZoom()

        Dim m_l As Double 'midpoint longitude
        Dim ttl As Double 'tangens longitude left
        Dim ttr As Double 'tangens longitude right
        Dim ttm As Double 'tangens latitude midpoint
        Dim twb As Double 'tangens width bottom
        Dim zoomfact As Double
        Dim tpw As Double 'tangens pixel width
        Dim tdwb As Double 'tangens degree width bottom

        ' ttl and ttr apply the Mercator formula ln((sin a + 1) / cos a) to minlon and maxlon,
        ' each rounded to a whole degree by CInt before Deg2Rad. Their mean ttm is mapped back
        ' through atan(sinh) into the angle m_l in degrees.
        ttl = Math.Log((Math.Sin(Deg2Rad(CInt(minlon))) + 1.0) / Math.Cos(Deg2Rad(CInt(minlon))))
        ttr = Math.Log((Math.Sin(Deg2Rad(CInt(maxlon))) + 1.0) / Math.Cos(Deg2Rad(CInt(maxlon))))

        ttm = (ttl + ttr) / 2

        m_l = Rad2Deg(Math.Atan(Math.Sinh(ttm)))

        'zoom from pixel
        tpw = (maxlon - minlon) / pbCourse.Width

        'zoom from coordinates
        tdwb = Math.Log(Math.Tan(Math.PI * (0.25 + maxlat / 360))) - Math.Log(Math.Tan(Math.PI * (0.25 + m_l / 360)))
        ' 128 / pi is the pixels per radian of a 256-pixel globe at zoom 0, since 256 / (2 * pi) =
        ' 128 / pi; this gives half the picture height divided by the pixel height of that span.
        twb = pbCourse.Height / 2 / (128 / Math.PI * tdwb)

        twb = (360 / (twb * 256)) * 120
        zoomfact = (Math.Max(tpw, twb)) * 80 'calculate new best fitting zoomfactor

        ' The larger of the two fit values decides, and the base-2 logarithm is rounded to a whole
        ' zoom level before NewZoom rescales the globe.
        zoom = -Math.Round(Math.Log(360 / (zoomfact * 256), 2))

        NewZoom(zoom)
    End Sub

    'Convert function for Radiant to Degree
    Private Function Rad2Deg(ByVal rad As Double) As Double
        Return (rad) * 180.0 / 3.14159265
    End Function
    'Convert function for Degree to Radiant
    Private Function Deg2Rad(ByVal deg As Integer) As Double
        ' The parameter is an Integer, so callers pass whole degrees; AutoZoom rounds with CInt
        ' first.
        Return (deg) * 3.14159265 / 180.0
    End Function


    Private Sub Map_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both the disabled Auto entry and the levels 1 to 20 share ZoomMap, which reads the
        ' chosen level from the item's text.
        tsbZoom.DropDownItems.Add("Auto", Nothing, AddressOf ZoomMap).Enabled = False

        For i = 1 To 20
            tsbZoom.DropDownItems.Add(i, Nothing, AddressOf ZoomMap)
        Next i

        ' The Q4_ icon is the default until a copter type is chosen.
        pbCopterPos.Image = My.Resources.Q4_

        ' Making pbCourse the parent puts Left and Top in pbCourse pixels, which is what UpdatePos
        ' computes.
        pbCopterPos.Parent = pbCourse

        ' Picks the fifth entry of the trail-length list as the default; UpdatePath reads the
        ' entry's text as the number of trail segments.
        tscbTrailLength.SelectedIndex = 4

    End Sub

    ''' <summary>
    ''' sender is late-bound, so its Text property is read at run time from the clicked drop-down
    ''' item.
    ''' </summary>
    Public Sub ZoomMap(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The label becomes, for example, "&Zoom(12)"; UpdateMap compares it with "&Zoom(Auto)" to
        ' decide between AutoZoom and NewZoom.
        tsbZoom.Text = "&Zoom(" & sender.Text & ")"
        If sender.text = "Auto" Then
            zoom = 0
        Else
            zoom = ToDouble(sender.Text)
        End If
        If zoom > 0 Then
            NewZoom(zoom)
        Else
            AutoZoom()
        End If
        FullMapDrawn = False
        ' The image is requested again at the new zoom; FullMapDrawn was cleared so the full path
        ' is redrawn over it.
        tsbReload_Click(Me, Nothing)
    End Sub

    Sub UpdatePos()

        ' Returns early with no track, before the first map has loaded, or while a map load is
        ' running.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            Exit Sub
        End If

        If Not mapLoaded Then
            Exit Sub
        End If

        'don't display new position on picture until image is not loaded completed
        If isUpdatingMap Then
            Exit Sub
        End If

        Dim vlon As Double
        Dim vlat As Double

        ' Main.SyncTime(Me) gives the index of the track point to show; the same index is used
        ' again for the compass heading below.
        vlon = ToDouble(Main.MKGPX.trk.trkseg.trkpt(Main.SyncTime(Me)).lon)
        vlat = ToDouble(Main.MKGPX.trk.trkseg.trkpt(Main.SyncTime(Me)).lat)

        If vlon = 0 Or vlat = 0 Then 'Don't paint, if there aren't coordinates
            Exit Sub
        End If

        ' Start from the picture centre, where the map centre avgLon/avgLat lies.
        Dim cpx As Integer = pbCourse.Width / 2
        Dim cpy As Integer = pbCourse.Height / 2

        ' The point's offset from the pixel of the map centre (avgLon/avgLat) is added to the
        ' picture centre. Example: a point projecting 30 px east of the centre lands at Width/2 + 30.
        Dim PixelMapCenter As PointF = FromCoordinatesToPixel(avgLon, avgLat)
        Dim PixelPosition As PointF = FromCoordinatesToPixel(vlon, vlat)

        cpx = CInt(cpx + PixelPosition.X - PixelMapCenter.X)
        cpy = CInt(cpy + PixelPosition.Y - PixelMapCenter.Y)

        'if user zoomed or moves map
        If zoomedOrMoved Then
            zoomedOrMoved = False
            UpdateFullPath()
            TimerMove.Enabled = True
        Else
            UpdatePath(cpx, cpy)
        End If

        'get resources icon for copter
        Dim icon As Bitmap
        ' The same icon choice is made in TimerCopterTurn; a custom icon is taken whenever none of
        ' the built-in types is checked. New Bitmap makes a copy, so the resource image itself is
        ' never disposed.
        If QuadToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Q4_)
        ElseIf QuadXToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Q4x)
        ElseIf HexaToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Hexa)
        ElseIf Y6ToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Y6)
        ElseIf OctoToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Octo)
        Else
            icon = New Bitmap(CustomIcon)
        End If

        'Draw current copter pos to picture
        Dim g_icon As Graphics = Graphics.FromImage(icon)
        g_icon.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g_icon.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The heading is the first Compass value of the current track point, and OSD.RotateImage's
        ' result becomes the marker image.
        pbCopterPos.Image = OSD.RotateImage(icon, Main.MKGPX.trk.trkseg.trkpt(Main.SyncTime(Me)).ext.Compass(0))
        ' The marker is offset by the same 12 pixels as in tsbReload_Click, so cpx, cpy is where
        ' it is centred.
        pbCopterPos.Left = cpx - 12
        pbCopterPos.Top = cpy - 12

        'Cleanup
        icon.Dispose()
        g_icon.Dispose()


    End Sub

    ''' <summary>
    ''' Draws the path for one new point (x, y) in the pbCourse pixels computed by UpdatePos,
    ''' following the path mode checked in the menu.
    ''' </summary>
    Private Sub UpdatePath(ByVal x As Integer, ByVal y As Integer)
        If isUpdatingMap = True Then 'Exit path update, when map is reloaded
            Exit Sub
        End If

        ' Zero selects single-segment drawing below; any other value selects the ring-buffer
        ' trail.
        Dim trailLength As Integer = 0

        'Use last image as background
        If PaintToolStripMenuItem.Checked Then
            ' In Paint mode segments are drawn onto the existing image, so they add up until the
            ' image is cleared by a right click, a mode change or a reload.
            If pbCourse.Image Is Nothing Then
                pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height)
            End If
        Else
            If FullToolStripMenuItem.Checked Then
                ' Full mode draws the whole path on the first call after FullMapDrawn was cleared,
                ' and returns at once on later calls.
                If FullMapDrawn Then
                    Exit Sub
                End If
                FullMapDrawn = True
                UpdateFullPath()
                Exit Sub
            ElseIf TrailToolStripMenuItem.Checked Then
                ' Trail mode starts each call from a blank bitmap, so only the segments held in
                ' the ring buffers remain visible.
                pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height)
                ' The trail length is the combo text, for example "20"; the slots of lastx and
                ' related arrays limit it to 60.
                trailLength = CInt(tscbTrailLength.Text)
            ElseIf NoneToolStripMenuItem.Checked Then
                Exit Sub
            End If
        End If
        
        Dim g As Graphics = Graphics.FromImage(pbCourse.Image)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = Drawing2D.InterpolationMode.High


        'Create new path item from last to new position
        If trailLength > 0 Then
            ' trailLength is only compared with zero after this point; how many segments are drawn
            ' depends on indexcount and the combo text.
            Dim trailStart As Integer = Main.SyncTime(Me) - trailLength
            If trailStart < 0 Then 'does we get below beginning of GPX Track?
                trailLength = trailLength - trailStart
            End If
        Else
            ' The -999 set by UpdateMap means there is no previous point, so the first segment has
            ' zero length and begins at the current point.
            If lastx(0) = -999 Then 'is it the first path after loading map or reset?
                lastx(0) = x
            End If
            If lasty(0) = -999 Then 'is it the first path after loading map or reset?
                lasty(0) = y
            End If
        End If

        Dim newcolor As Color = pathColor
        Dim i As Long = Main.SyncTime(Me)

        Dim newsize As Integer
        ' Pen width grows with speed, or with altitude when swapped; for example maxPathSize 10,
        ' MaxSpeed 50 and GroundSpeed 20 give 10 / 50 * 20 = 4, and the Integer assignment rounds
        ' the result.
        If maxPathSize = 0 Then
            newsize = 2
        Else
            If Not swapAltSpeedSettings Then
                newsize = maxPathSize / Main.MaxSpeed * Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed
            Else
                newsize = maxPathSize / Main.MaxBaroHeight * Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
            End If
            If newsize < 1 Then
                newsize = 1
            End If
        End If

        'Set brightness of copter path
        If Brightness Then
            Dim bright As Double
            If Not swapAltSpeedSettings Then
                bright = 0.8 / Main.MaxBaroHeight * Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
            Else
                bright = 0.8 / Main.MaxSpeed * Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed
            End If

            If InvertBrightness Then
                bright = 1 - bright
            End If

            If bright < 0 Then
                bright = 0
            ElseIf bright > 1 Then
                bright = 1
            End If

            ' Each colour channel is scaled and alpha is kept; red (255, 0, 0) at 0.4 becomes
            ' (102, 0, 0).
            newcolor = Color.FromArgb(pathColor.A, Math.Truncate(pathColor.R * bright), Math.Truncate(pathColor.G * bright), Math.Truncate(pathColor.B * bright))
        End If

        Dim p As New Pen(newcolor, newsize)

        ' Adds a single segment from the stored previous point to the new one, then stores the new
        ' point as the next start.
        If trailLength = 0 Then 'draw only new line from last point
            g.DrawLine(p, lastx(0), lasty(0), x, y)
            lastx(0) = x
            lasty(0) = y
        Else 'draw complete trail based on color array

            ' The newest point is stored in slot lastindex together with its pen colour and width;
            ' each segment is later drawn with the style of its older end.
            lastx(lastindex) = x
            lasty(lastindex) = y
            lastcolor(lastindex) = p.Color
            lastpsize(lastindex) = p.Width

            ' The first trail call only stores a point, because one point has no segment to draw.
            If indexcount = -1 Then 'first run of drawing a trail
                indexcount = 0
                lastindex = 0
                Exit Sub
            End If

            Dim i2 As Long

            ' Walks backwards from the newest slot. Segment i2 joins slot lastindex - i2 to the
            ' slot before it, and a negative index n wraps to indexcount + 1 + n. Example: with
            ' indexcount 5 and lastindex 1, i2 = 2 gives n1 = -1 -> 5 and n2 = -2 -> 4.
            For i2 = 0 To indexcount - 1

                Dim n1 As Long = lastindex - i2
                Dim n2 As Long = lastindex - 1 - i2

                If n1 < 0 Then
                    n1 = indexcount + 1 + n1
                End If

                If n2 < 0 Then
                    n2 = indexcount + 1 + n2
                End If

                p = New Pen(lastcolor(n2), lastpsize(n2))

                g.DrawLine(p, lastx(n1), lasty(n1), lastx(n2), lasty(n2))


                p.Dispose()
            Next i2

            ' indexcount grows by one per call until it equals the trail length. lastindex wraps
            ' after it passes that length, so slots 0 to the length hold length + 1 points; a
            ' length of 5 cycles lastindex through 0..5 and draws 5 segments.
            If indexcount < CDbl(tscbTrailLength.Text) Then
                indexcount += 1
            End If

            lastindex += 1

            If lastindex > CDbl(tscbTrailLength.Text) Then
                lastindex = 0
            End If

        End If

        ' The scale bar is drawn on every update because Trail mode replaces the bitmap each time.
        DrawScaleBar(g)

        g.Dispose()
        ' Refresh repaints at once, so the new segment shows without waiting for the next paint.
        pbCourse.Refresh()

    End Sub

    ''' <summary>
    ''' Gets the RulerLength on Course image
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getRulerWidth() As Object()

        ' zoom is a Double, and only the whole levels 8 to 23 match; any other level returns
        ' Nothing, and DrawScaleBar then draws no bar. Each array holds the metric label, the
        ' imperial label, the metric tick distance in pixels and the imperial tick distance in
        ' pixels.
        Select Case zoom
            Case 23
                Return {"1 m", "2.5 ft", 97, 74}
            Case 22
                Return {"2.5 m", "5 ft", 97, 74}
            Case 21
                Return {"5 m", "10 ft", 97, 74}
            Case 20
                Return {"10 m", "25 ft", 97, 74}
            Case 19
                Return {"20 m", "50 ft", 97, 74}
            Case 18
                Return {"50 m", "100 ft", 121, 74}
            Case 17
                Return {"100 m", "200 ft", 121, 74}
            Case 16
                Return {"200 m", "500 ft", 121, 92}
            Case 15
                Return {"200 m", "1000 ft", 61, 92}
            Case 14
                Return {"500 m", "2000 ft", 77, 92}
            Case 13
                Return {"1 km", "1 mile", 77, 121}
            Case 12
                Return {"2 km", "2 miles", 77, 121}
            Case 11
                Return {"5 km", "2 miles", 95, 61}
            Case 10
                Return {"10 km", "5 miles", 95, 77}
            Case 9
                Return {"20 km", "10 miles", 95, 77}
            Case 8
                Return {"50 km", "20 miles", 121, 78}

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Draws complete path to Course image
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFullPath()

        ' Redraws the whole track, or only the range selected in GridView, onto a new transparent
        ' bitmap over the map background.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            Exit Sub
        End If

        pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height)
        Dim g As Graphics = Graphics.FromImage(pbCourse.Image)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = Drawing2D.InterpolationMode.High

        Dim lat As Double
        Dim lon As Double

        Dim firstpoint As Long
        ' When both ends of a selection in GridView are set, only that range of the track is
        ' drawn.
        If Not GridView.firstselected = Nothing And Not GridView.lastselected = Nothing Then 'Check if any part of the track is selected and use it as path
            firstpoint = GridView.firstselected
        Else
            firstpoint = 0
        End If

        ' -999 marks that no previous point exists yet, so the first segment is drawn with zero
        ' length.
        Dim x As Integer = -999
        Dim y As Integer = -999

        Dim activeX As Integer
        Dim activeY As Integer

        Dim newcolor As Color
        Dim newsize As Integer

        Dim i As Long = firstpoint
        Do 'draw a full path

            'Convert coordinates to new point on picture
            lon = ToDouble(Main.MKGPX.trk.trkseg.trkpt(i).lon)
            lat = ToDouble(Main.MKGPX.trk.trkseg.trkpt(i).lat)

            activeX = pbCourse.Width / 2
            activeY = pbCourse.Height / 2

            ' Each point is placed by its pixel offset from the projected map centre, added to the
            ' picture centre, as in UpdatePos.
            Dim PixelMapCenter As PointF = FromCoordinatesToPixel(avgLon, avgLat)
            Dim PixelPosition As PointF = FromCoordinatesToPixel(lon, lat)

            activeX = CInt(activeX + PixelPosition.X - PixelMapCenter.X)
            activeY = CInt(activeY + PixelPosition.Y - PixelMapCenter.Y)

            newcolor = pathColor

            'Create new path item from last to new position
            If Main.MaxSpeed = 0 Then
                Main.MaxSpeed = 1
            End If
            If Main.MaxBaroHeight = 0 Then
                Main.MaxBaroHeight = 1
            End If

            If maxPathSize = 0 Then
                newsize = 2
            Else
                If Not swapAltSpeedSettings Then
                    newsize = maxPathSize / Main.MaxSpeed * Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed
                Else
                    newsize = maxPathSize / Main.MaxBaroHeight * Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
                End If
                If newsize < 1 Then
                    newsize = 1
                End If
            End If

            'Set brightness of copter path
            If Brightness Then
                Dim bright As Double
                If Not swapAltSpeedSettings Then
                    bright = 0.8 / Main.MaxBaroHeight * Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
                Else
                    bright = 0.8 / Main.MaxSpeed * Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed
                End If

                If InvertBrightness Then
                    bright = 1 - bright
                End If

                If bright < 0 Then
                    bright = 0
                ElseIf bright > 1 Then
                    bright = 1
                End If

                newcolor = Color.FromArgb(pathColor.A, Math.Truncate(pathColor.R * bright), Math.Truncate(pathColor.G * bright), Math.Truncate(pathColor.B * bright))
            End If

            Dim p As New Pen(newcolor, newsize)
            ' The colour and width worked out for point i are used for the segment that ends at
            ' that point.
            If x = -999 Then
                x = activeX
            End If
            If y = -999 Then
                y = activeY
            End If

            g.DrawLine(p, x, y, activeX, activeY)
            p.Dispose()

            x = activeX
            y = activeY

            i += 1
            ' The exit is tested after the increment. The point at lastselected, or at the last
            ' index Length-1, is not drawn; the one point of a one-point track is.
            If Not GridView.firstselected = Nothing And Not GridView.lastselected = Nothing Then
                If i = GridView.lastselected Then
                    Exit Do
                End If
            ElseIf i >= Main.MKGPX.trk.trkseg.trkpt.Length - 1 Then
                Exit Do
            End If

        Loop

        ' The scale bar is drawn last, so it lies on top of the path.
        DrawScaleBar(g)

        g.Dispose()
        pbCourse.Refresh()

    End Sub

    ''' <summary>
    ''' Draws a scale bar near the bottom-left corner, with a metric tick above the bar and an
    ''' imperial tick below it, each with its label.
    ''' </summary>
    Private Sub DrawScaleBar(ByVal g As Graphics)
        Dim rw() As Object = getRulerWidth()

        If Not rw Is Nothing Then
            ' A 4-pixel black pass is drawn first and a 2-pixel white pass over it, which leaves a
            ' black outline around white lines.
            Dim p As New Pen(Color.Black, 4)
            Dim rx As Integer
            Dim ry As Integer = pbCourse.Height - 30
            Dim meterwidth As Integer

            ' Without a map the bar sits at x 20, 30 pixels above the bottom edge; with a map it
            ' sits at x 66, 20 pixels above the bottom edge.
            rx = 20
            If NoMapToolStripMenuItem.Checked = False Then
                ry = pbCourse.Height - 20
                rx = 66
            End If

            ' The horizontal bar is 2 pixels longer than the longer of the two ticks; at zoom 17
            ' that is max(121, 74) + 2 = 123 pixels.
            meterwidth = rw(2)

            If rw(3) > meterwidth Then
                meterwidth = rw(3)
            End If

            meterwidth = meterwidth + 2

            g.DrawLine(p, rx, ry - 11, rx, ry + 11)
            g.DrawLine(p, rx, ry, rx + meterwidth, ry)
            ' rx - 2 + rw(2) + 2 equals rx + rw(2), the x position of the metric tick.
            g.DrawLine(p, rx - 2 + rw(2) + 2, ry - 11, rx - 2 + rw(2) + 2, ry)


            g.DrawLine(p, rx - 2 + rw(3) + 2, ry + 11, rx - 2 + rw(3) + 2, ry)

            p = New Pen(Color.White, 2)

            g.DrawLine(p, rx, ry - 10, rx, ry + 10)
            g.DrawLine(p, rx, ry, rx - 1 + meterwidth, ry)
            g.DrawLine(p, rx - 2 + rw(2) + 2, ry - 10, rx - 2 + rw(2) + 2, ry - 1)

            DrawString(g, rw(0), rx + 5, ry - 17)

            g.DrawLine(p, rx - 2 + rw(3) + 2, ry + 10, rx - 2 + rw(3) + 2, ry + 1)

            DrawString(g, rw(1), rx + 5, ry + 5)
        End If
    End Sub

    Public Sub UpdateMap()
        Dim i As Integer
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            Exit Sub
        End If
        ' In No map mode no load is ever pending, so the recalculation goes ahead even while
        ' isUpdatingMap is set.
        If isUpdatingMap And Not NoMapToolStripMenuItem.Checked Then
            Exit Sub
        End If

        With Main
            ' The starting values depend on the sign of the first point, so that the first
            ' comparison replaces them; for a positive latitude, maxlat 0 and minlat 9999 are both
            ' replaced by the first point.
            If ToDouble(.MKGPX.trk.trkseg.trkpt(0).lat) > 0 Then
                maxlat = 0 : minlat = 9999
            ElseIf ToDouble(.MKGPX.trk.trkseg.trkpt(0).lat) < 0 Then
                maxlat = -9999 : minlat = 0
            End If

            If ToDouble(.MKGPX.trk.trkseg.trkpt(0).lon) > 0 Then
                maxlon = 0 : minlon = 9999
            ElseIf ToDouble(.MKGPX.trk.trkseg.trkpt(0).lon) < 0 Then
                maxlon = -9999 : minlon = 0
            End If

            ' Marks every ring slot as holding no previous point, so the first segment after the
            ' reload starts at the current position.
            For i = 0 To 60
                lastx(i) = -999
                lasty(i) = -999
            Next i

            For i = 0 To .MKGPX.trk.trkseg.trkpt.Length - 1
                If ToDouble(.MKGPX.trk.trkseg.trkpt(i).lat) > maxlat Then maxlat = ToDouble(.MKGPX.trk.trkseg.trkpt(i).lat)
                If ToDouble(.MKGPX.trk.trkseg.trkpt(i).lat) < minlat Then minlat = ToDouble(.MKGPX.trk.trkseg.trkpt(i).lat)
                If ToDouble(.MKGPX.trk.trkseg.trkpt(i).lon) > maxlon Then maxlon = ToDouble(.MKGPX.trk.trkseg.trkpt(i).lon)
                If ToDouble(.MKGPX.trk.trkseg.trkpt(i).lon) < minlon Then minlon = ToDouble(.MKGPX.trk.trkseg.trkpt(i).lon)
            Next i
        End With

        ' The centre is the midpoint of the box; latitudes from 47.0 to 47.2 give 47.1.
        avgLat = minlat + (maxlat - minlat) / 2
        avgLon = minlon + (maxlon - minlon) / 2

        ' The zoom label decides which method is used: the Auto label goes to AutoZoom, and any
        ' other label rescales the current zoom with NewZoom.
        If tsbZoom.Text = "&Zoom(Auto)" Then
            AutoZoom()
        Else
            NewZoom(zoom)
        End If

        ' Requests a new image for the new centre and zoom; the path is drawn when the load
        ' completes.
        tsbReload_Click(Me, Nothing)

    End Sub

    ''' <summary>
    ''' Draws waypoint icons named on path
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DrawWaypoints()
        ' Draws a labelled marker at each track point where the active waypoint changes, onto the
        ' current path image.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            Exit Sub
        End If

        If pbCourse.Image Is Nothing Then
            pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height)
        End If
        Dim g As Graphics = Graphics.FromImage(pbCourse.Image)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.InterpolationMode = Drawing2D.InterpolationMode.High


        Dim lat As Double
        Dim lon As Double

        Dim firstpoint As Long
        If Not GridView.firstselected = Nothing And Not GridView.lastselected = Nothing Then
            firstpoint = GridView.firstselected
        Else
            firstpoint = 0
        End If

        ' before starts as "----", the value that means no waypoint, so the first real waypoint is
        ' always labelled.
        Dim active As String = ""
        Dim before As String = "----"


        Dim activeX As Integer
        Dim activeY As Integer

        Dim i As Long = firstpoint
        Do

            'Convert coordinates to new point on picture
            lon = ToDouble(Main.MKGPX.trk.trkseg.trkpt(i).lon)
            lat = ToDouble(Main.MKGPX.trk.trkseg.trkpt(i).lat)

            activeX = pbCourse.Width / 2
            activeY = pbCourse.Height / 2

            Dim PixelMapCenter As PointF = FromCoordinatesToPixel(avgLon, avgLat)
            Dim PixelPosition As PointF = FromCoordinatesToPixel(lon, lat)

            activeX = CInt(activeX + PixelPosition.X - PixelMapCenter.X)
            activeY = CInt(activeY + PixelPosition.Y - PixelMapCenter.Y)

            active = Main.MKGPX.trk.trkseg.trkpt(i).ext.WP(0)

            ' NCFlag text such as "0x20" is rewritten to the VB hex form "&H20" so that CInt
            ' parses it as 32. A point is drawn only when the bit in Main.ErrorCodesBits(5) is set
            ' and the point has a waypoint name.
            If Not active = "----" And (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(5)) = Main.ErrorCodesBits(5) Then 'Don't draw if no waypoint is triggered

                ' Only the first point of each run with the same waypoint name gets a marker.
                If Not active = before Then 'Don't draw next icons if really nothing changes
                    ' The label starts 4 pixels right of and 6 pixels above the point, and a 4 by
                    ' 4 magenta square marks the point itself.
                    DrawString(g, active, activeX + 4, activeY - 6)
                    g.FillRectangle(Brushes.Magenta, New Rectangle(activeX - 1, activeY - 2, 4, 4))
                    before = active
                End If
            End If

            ' The loop ends by the same rule as in UpdateFullPath.
            i += 1
            If Not GridView.firstselected = Nothing And Not GridView.lastselected = Nothing Then
                If i = GridView.lastselected Then
                    Exit Do
                End If
            ElseIf i >= Main.MKGPX.trk.trkseg.trkpt.Length - 1 Then
                Exit Do
            End If

        Loop

        ' The markers are drawn on the existing image, so they stay until the path image is
        ' replaced.
        pbCourse.Refresh()
        g.Dispose()

    End Sub

    ''' <summary>
    ''' String with black outline
    ''' </summary>
    ''' <param name="g"></param>
    ''' <param name="text"></param>
    ''' <param name="x"></param>
    ''' <param name="y"></param>
    ''' <remarks></remarks>
    Private Sub DrawString(ByVal g As Graphics, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        ' Four dim-grey copies offset by one pixel on each diagonal, with white text on top, give
        ' an outlined label that can be read on any map.
        g.DrawString(text, New Font("Tahoma", 8), Brushes.DimGray, x - 1, y - 1)
        g.DrawString(text, New Font("Tahoma", 8), Brushes.DimGray, x + 1, y + 1)
        g.DrawString(text, New Font("Tahoma", 8), Brushes.DimGray, x - 1, y + 1)
        g.DrawString(text, New Font("Tahoma", 8), Brushes.DimGray, x + 1, y - 1)
        g.DrawString(text, New Font("Tahoma", 8), Brushes.White, x, y)
    End Sub

    ''' <summary>
    ''' Parses a coordinate or a number from track or menu text.
    ''' </summary>
    Public Shared Function ToDouble(ByVal [In] As String) As Double
        ' In VB, Nothing compares equal to "", so both an empty string and Nothing return 0, which
        ' UpdatePos treats as no coordinate.
        If [In] = "" Then
            Return 0
        Else
            ' A decimal comma is turned into a dot before an invariant-culture parse, so "47,5"
            ' and "47.5" both give 47.5.
            [In] = [In].Replace(",", ".")
            Return Double.Parse([In], System.Globalization.CultureInfo.InvariantCulture)
        End If
    End Function


    Private Sub pbCourse_LoadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles pbCourse.LoadCompleted

        ' The loading spin stops whatever the outcome.
        TimerCopterTurn.Enabled = False
        ' On a cancel, the flags are cleared and the progress bar hidden, but the wait cursor and
        ' the last image stay as they were.
        If e.Cancelled Then
            mapLoaded = False
            isUpdatingMap = False
            tsLoadProgress.Visible = False
            Exit Sub
        End If

        If e.[Error] Is Nothing Then
            tslblStatus.Text = ""

            ' The downloaded image becomes the background, and Image is emptied so that paths are
            ' drawn on a separate layer above the map.
            pbCourse.BackgroundImage = pbCourse.Image 'Switch background
            pbCourse.Image = Nothing
            ' Both flags must be cleared before UpdatePos, which otherwise returns without
            ' drawing.
            isUpdatingMap = False
            mapLoaded = True
            UpdatePos()

        Else
            ' On an error mapLoaded stays False, so UpdatePos does not draw until a later load
            ' succeeds.
            mapLoaded = False
            tslblStatus.Text = "Error loading Image!"
        End If

        tsLoadProgress.Visible = False
        pbCourse.Visible = True
        pbCopterPos.Visible = True

        Me.UseWaitCursor = False
        ' Cleared on both the success and the error path, so a failed load does not leave drawing
        ' blocked.
        isUpdatingMap = False
    End Sub

    Private Sub pbCourse_LoadProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles pbCourse.LoadProgressChanged
        tsLoadProgress.Value = e.ProgressPercentage
    End Sub

    Private Sub pbCourse_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCourse.MouseClick

        If Not e.Button = MouseButtons.Right Then 'right button to reset picturebox image (delete all paths)
            Exit Sub
        End If

        ' Setting indexcount to -1 makes Trail mode start a new ring on the next point.
        pbCourse.Image = Nothing
        indexcount = -1

    End Sub

    Private Sub pbCourse_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCourse.MouseDown
        ' Starting point for a drag; pbCourse_MouseMove measures each drag step from here.
        mousemoved = e.Location
    End Sub

    Private Sub pbCourse_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCourse.MouseEnter

        If Not Me.Focused Then 'don't show statusbar if window is not active
            Exit Sub
        End If

        MouseEntered = True 'Show Statusstip now (or not, depending if popup is opened or not)

    End Sub

    Private Sub pbCourse_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCourse.MouseLeave
        TimerHideTs.Enabled = True 'Start timer to hide Statusstrip
    End Sub

    Private Sub pbCourse_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCourse.MouseMove

        ' The toolbar appears only on the first move after the pointer entered, and only when that
        ' move is within the toolbar's height from the top.
        If MouseEntered And e.Y < ToolStrip1.Height Then
            ToolStrip1.Visible = True
        End If

        MouseEntered = False

        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            Exit Sub
        End If

        'If User holds left mouse button
        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' Dragging right moves the centre west by the pixel distance divided by pixels per
            ' degree; at zoom 10, a 73-pixel drag moves it 73 / 728.18, about 0.1 degrees.
            If mousemoved.X < e.Location.X Then
                avgLon -= (e.Location.X - mousemoved.X) / XPixelsToDegreesRatio
            ElseIf mousemoved.X > e.Location.X Then
                avgLon += (mousemoved.X - e.Location.X) / XPixelsToDegreesRatio
            End If

            If mousemoved.Y < e.Location.Y Then
                ' Dragging down raises avgLat and dragging up lowers it, scaled from
                ' YPixelsToRadiansRatio.
                avgLat += (e.Location.Y - mousemoved.Y) / YPixelsToRadiansRatio * 39
            ElseIf mousemoved.Y > e.Location.Y Then
                avgLat -= (mousemoved.Y - e.Location.Y) / YPixelsToRadiansRatio * 39
            End If

            ' Storing the new position makes the next move apply only the further distance.
            mousemoved = e.Location

            ' TimerMove redraws the path at the new centre, and restarting TimerReloadMap
            ' (disable, then enable) puts the map request off until dragging pauses.
            zoomedOrMoved = True
            TimerMove.Enabled = True
            If Not NoMapToolStripMenuItem.Checked Then
                TimerReloadMap.Enabled = False
                TimerReloadMap.Enabled = True
            End If

        End If

        Dim vlon As Double
        Dim vlat As Double
        ' Turns the pointer's offset from the picture centre into a global pixel around the map
        ' centre's pixel, then projects it back into latitude and longitude for the status bar.
        Dim vX As Double = pbCourse.Width / 2
        Dim vY As Double = pbCourse.Height / 2

        vX = e.X - vX
        vY -= e.Y

        ' map center in pixel
        Dim PixelMapCenter As PointF = FromCoordinatesToPixel(avgLon, avgLat)
        vX += PixelMapCenter.X
        vY = PixelMapCenter.Y - vY

        ' The result holds the latitude at index 0 and the longitude at index 1.
        Dim MousePos As Double() = FromPixelToCoordinates(New PointF(vX, vY))

        tslblStatus.Text = "Zoom: " + CStr(zoom) + "   Latitude: " + Format(MousePos(0), "0.0000000") + " / Longitude: " + Format(MousePos(1), "0.0000000")

    End Sub

    ''' <summary>
    ''' Get pixel from Coordinate
    ''' </summary>
    Public Function FromCoordinatesToPixel(ByVal lon As Double, ByVal lat As Double) As PointF

        ' x grows linearly with longitude. y uses the Mercator term 0.5 * ln((1 + sin lat) / (1 -
        ' sin lat)), with sin lat clamped to +-0.9999 so the poles stay finite, and north gets
        ' smaller y. Example at zoom 0: longitude 90, latitude 0 gives (128 + 90 * 0.711, 128) =
        ' (192, 128).
        Dim x As Double = Math.Round(PixelGlobeCenter.X + (lon * XPixelsToDegreesRatio))
        Dim f As Double = Math.Min(Math.Max(Math.Sin(lat * DegreesToRadiansRatio), -0.9999), 0.9999)
        Dim y As Double = Math.Round(PixelGlobeCenter.Y + 0.5 * Math.Log((1 + f) / (1 - f)) * -(YPixelsToRadiansRatio))
        Dim point As New PointF(Convert.ToSingle(x), Convert.ToSingle(y))

        Return point
    End Function

    ''' <summary>
    ''' Get Coordinates from pixels
    ''' </summary>
    Public Function FromPixelToCoordinates(ByVal pixel As PointF) As Double()

        'Format  result
        '0 = latitude 1 = longitude

        Dim lon As Double = (pixel.X - PixelGlobeCenter.X) / XPixelsToDegreesRatio
        ' Inverts FromCoordinatesToPixel without rounding: latitude = 2 * atan(exp(-dy / pixels
        ' per radian)) - pi / 2. At zoom 0, pixel (192, 128) gives longitude 90 and latitude 0.
        Dim lat As Double = (2 * Math.Atan(Math.Exp((pixel.Y - PixelGlobeCenter.Y) / -(YPixelsToRadiansRatio))) - Math.PI / 2) * RadiansToDegreesRatio

        Dim c(1) As Double
        c(0) = lat
        c(1) = lon

        Return c

    End Function

    ''' <summary>
    ''' One-shot timer started by Map_SizeChanged in map modes. It shows an empty bitmap while
    ''' UpdateMap works out the bounds and zoom again and requests a new image.
    ''' </summary>
    Private Sub TimerResize_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerResize.Tick
        TimerResize.Enabled = False
        FullMapDrawn = False
        pbCourse.BackgroundImage = Nothing
        pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height) 'Background image for window dragging

        UpdateMap()
    End Sub

    Private Sub Map_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            lastavglat = avgLat
            lastavglon = avgLon
        Else
            ' Only a change from the size stored at the last reload, or the -1/-1 marker, leads to
            ' a redraw. No map mode redraws at once; map modes start TimerResize, so the image is
            ' requested once from its tick.
            If lastsize <> pbCourse.Size Or (lastavglon = -1 And lastavglat = -1) Then
                If NoMapToolStripMenuItem.Checked Then
                    FullMapDrawn = False
                    pbCourse.Image = New Bitmap(pbCourse.Width, pbCourse.Height)
                    UpdateMap()
                Else
                    TimerResize.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub tsbOpenInBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpenInBrowser.Click
        ' The current point's coordinate text has its last character cut off and plus signs
        ' removed; unlike tsbReload_Click, commas are not replaced here.
        Dim lat As String = Main.MKGPX.trk.trkseg.trkpt(Main.SyncTime(Me)).lat
        lat = lat.Substring(0, lat.Length - 1).Replace("+", "")
        Dim lon As String = Main.MKGPX.trk.trkseg.trkpt(Main.SyncTime(Me)).lon
        lon = lon.Substring(0, lon.Length - 1).Replace("+", "")

        Try
            Dim paramMapStyle As String

            ' The t parameter takes a single letter for the style; with No map checked no letter
            ' is set, and the parameter is left empty.
            If SatToolStripMenuItem.Checked Then
                paramMapStyle = "k"
            ElseIf MapToolStripMenuItem.Checked Then
                paramMapStyle = "m"
            ElseIf TerrainToolStripMenuItem.Checked Then
                paramMapStyle = "p"
            ElseIf HybrideToolStripMenuItem.Checked Then
                paramMapStyle = "h"
            End If

            ' Opens the default browser on the current point; any exception from Process.Start is
            ' ignored.
            Process.Start("http://maps.google.ch/maps?f=q&source=s_q&hl=de&geocode=&q=" & lat & "," & lon & "&z=" & zoom & "&t=" & paramMapStyle)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The five map-style items act as one exclusive choice. Each map style limits the picture to
    ''' 640 by 640 through RestrictSize and requests a new image.
    ''' </summary>
    Public Sub SatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SatToolStripMenuItem.Click
        SatToolStripMenuItem.Checked = True
        MapToolStripMenuItem.Checked = False
        TerrainToolStripMenuItem.Checked = False
        HybrideToolStripMenuItem.Checked = False
        NoMapToolStripMenuItem.Checked = False
        tsdbMapStyle.Text = "&Satellite"

        pbCourse.BackColor = backGrColor
        RestrictSize(True)
        tsbReload_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Same steps as the satellite choice, for the road map style.
    ''' </summary>
    Public Sub MapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapToolStripMenuItem.Click
        MapToolStripMenuItem.Checked = True
        SatToolStripMenuItem.Checked = False
        TerrainToolStripMenuItem.Checked = False
        HybrideToolStripMenuItem.Checked = False
        NoMapToolStripMenuItem.Checked = False
        tsdbMapStyle.Text = "&Roadmap"
        pbCourse.BackColor = backGrColor
        RestrictSize(True)
        tsbReload_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Same steps as the satellite choice, for the terrain style.
    ''' </summary>
    Public Sub TerrainToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerrainToolStripMenuItem.Click
        TerrainToolStripMenuItem.Checked = True
        SatToolStripMenuItem.Checked = False
        MapToolStripMenuItem.Checked = False
        HybrideToolStripMenuItem.Checked = False
        NoMapToolStripMenuItem.Checked = False
        tsdbMapStyle.Text = "&Terrain"
        pbCourse.BackColor = backGrColor
        RestrictSize(True)
        tsbReload_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Same steps as the satellite choice, for the hybrid style.
    ''' </summary>
    Public Sub HybrideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HybrideToolStripMenuItem.Click
        HybrideToolStripMenuItem.Checked = True
        SatToolStripMenuItem.Checked = False
        MapToolStripMenuItem.Checked = False
        TerrainToolStripMenuItem.Checked = False
        NoMapToolStripMenuItem.Checked = False
        tsdbMapStyle.Text = "&Hybrid"
        pbCourse.BackColor = backGrColor
        RestrictSize(True)
        tsbReload_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' No map lifts the size limit and uses the no-map back colour; tsbReload_Click then draws
    ''' without requesting an image.
    ''' </summary>
    Public Sub NoMapToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoMapToolStripMenuItem.Click
        NoMapToolStripMenuItem.Checked = True
        HybrideToolStripMenuItem.Checked = False
        SatToolStripMenuItem.Checked = False
        MapToolStripMenuItem.Checked = False
        TerrainToolStripMenuItem.Checked = False
        tsdbMapStyle.Text = "&No map"
        pbCourse.BackColor = backColorNoMap
        RestrictSize(False)
        tsbReload_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' The four path modes act as one exclusive choice. Full clears FullMapDrawn, so the UpdatePos
    ''' call draws the whole path at once.
    ''' </summary>
    Public Sub FullToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FullToolStripMenuItem.Click
        FullToolStripMenuItem.Checked = True
        NoneToolStripMenuItem.Checked = False
        PaintToolStripMenuItem.Checked = False
        TrailToolStripMenuItem.Checked = False
        tsdbPath.Text = "&Full"
        FullMapDrawn = False
        UpdatePos()
    End Sub

    Public Sub NoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoneToolStripMenuItem.Click
        NoneToolStripMenuItem.Checked = True
        FullToolStripMenuItem.Checked = False
        PaintToolStripMenuItem.Checked = False
        TrailToolStripMenuItem.Checked = False
        tsdbPath.Text = "&None"
        ' The path layer is emptied; None then draws nothing further.
        pbCourse.Image = Nothing
    End Sub

    Public Sub PaintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaintToolStripMenuItem.Click
        PaintToolStripMenuItem.Checked = True
        FullToolStripMenuItem.Checked = False
        NoneToolStripMenuItem.Checked = False
        TrailToolStripMenuItem.Checked = False
        tsdbPath.Text = "&Paint"
        ' Paint starts from an empty layer, which UpdatePath creates when it draws the next
        ' segment.
        pbCourse.Image = Nothing
    End Sub

    Public Sub TrailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrailToolStripMenuItem.Click
        TrailToolStripMenuItem.Checked = True
        FullToolStripMenuItem.Checked = False
        NoneToolStripMenuItem.Checked = False
        PaintToolStripMenuItem.Checked = False
        tsdbPath.Text = "&Trail"
        ' The path layer is emptied; Trail then builds a new bitmap on each update.
        pbCourse.Image = Nothing
    End Sub

    ''' <summary>
    ''' The copter icon items act as one exclusive choice. Each one sets the marker image and a
    ''' 16-pixel toolbar thumbnail, and redraws the position when a track is loaded.
    ''' </summary>
    Public Sub QuadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadToolStripMenuItem.Click
        QuadToolStripMenuItem.Checked = True
        QuadXToolStripMenuItem.Checked = False
        Y6ToolStripMenuItem.Checked = False
        HexaToolStripMenuItem.Checked = False
        OctoToolStripMenuItem.Checked = False
        CustomToolStripMenuItem.Checked = False
        pbCopterPos.Image = My.Resources.Q4_
        tsdbCopterIcon.Image = GetCopterIcon(My.Resources.Q4_)
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            UpdatePos()
        End If
    End Sub

    Public Sub QuadXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadXToolStripMenuItem.Click
        QuadXToolStripMenuItem.Checked = True
        QuadToolStripMenuItem.Checked = False
        Y6ToolStripMenuItem.Checked = False
        HexaToolStripMenuItem.Checked = False
        OctoToolStripMenuItem.Checked = False
        CustomToolStripMenuItem.Checked = False
        pbCopterPos.Image = My.Resources.Q4x
        tsdbCopterIcon.Image = GetCopterIcon(My.Resources.Q4x)
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            UpdatePos()
        End If
    End Sub

    Public Sub Y6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Y6ToolStripMenuItem.Click
        Y6ToolStripMenuItem.Checked = True
        QuadToolStripMenuItem.Checked = False
        QuadXToolStripMenuItem.Checked = False
        HexaToolStripMenuItem.Checked = False
        OctoToolStripMenuItem.Checked = False
        CustomToolStripMenuItem.Checked = False
        pbCopterPos.Image = My.Resources.Y6
        tsdbCopterIcon.Image = GetCopterIcon(My.Resources.Y6)
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            UpdatePos()
        End If
    End Sub

    Public Sub HexaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HexaToolStripMenuItem.Click
        HexaToolStripMenuItem.Checked = True
        QuadToolStripMenuItem.Checked = False
        QuadXToolStripMenuItem.Checked = False
        Y6ToolStripMenuItem.Checked = False
        OctoToolStripMenuItem.Checked = False
        CustomToolStripMenuItem.Checked = False
        pbCopterPos.Image = My.Resources.Hexa
        tsdbCopterIcon.Image = GetCopterIcon(My.Resources.Hexa)
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            UpdatePos()
        End If
    End Sub

    Public Sub OctoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OctoToolStripMenuItem.Click
        OctoToolStripMenuItem.Checked = True
        QuadToolStripMenuItem.Checked = False
        QuadXToolStripMenuItem.Checked = False
        Y6ToolStripMenuItem.Checked = False
        HexaToolStripMenuItem.Checked = False
        CustomToolStripMenuItem.Checked = False
        pbCopterPos.Image = My.Resources.Octo
        tsdbCopterIcon.Image = GetCopterIcon(My.Resources.Octo)
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            UpdatePos()
        End If
    End Sub

    Public Sub CustomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomToolStripMenuItem.Click
        CustomToolStripMenuItem.Checked = True
        QuadToolStripMenuItem.Checked = False
        QuadXToolStripMenuItem.Checked = False
        Y6ToolStripMenuItem.Checked = False
        HexaToolStripMenuItem.Checked = False
        OctoToolStripMenuItem.Checked = False
        ' Without a loaded custom image only the check marks change, and the marker keeps its
        ' previous image.
        If CustomIcon Is Nothing Then
            Exit Sub
        End If
        pbCopterPos.Image = CustomIcon
        tsdbCopterIcon.Image = GetCopterIcon(CustomIcon)
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            UpdatePos()
        End If
    End Sub

    ''' <summary>
    ''' Load custom icons for copter path
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadCustomIcon()
        Try
            ' The file is looked for next to the program as CustomIcon.png.
            If System.IO.File.Exists(Application.StartupPath & "\CustomIcon.png") Then
                CustomIcon = System.Drawing.Image.FromFile(System.IO.Path.Combine(Application.StartupPath, "CustomIcon.png"))
            End If
            ' Custom can be chosen only when the file is there.
            CustomToolStripMenuItem.Enabled = CustomIcon IsNot Nothing

        Catch ex As Exception
            ' A failed load shows the message and goes on with whatever CustomIcon already holds.
            MsgBox("Error loading custom Icon: " & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
        If CustomToolStripMenuItem.Checked And CustomIcon Is Nothing Then
            ' A saved custom choice whose file is gone takes the default icon.
            QuadToolStripMenuItem_Click(Me, Nothing)
        ElseIf CustomToolStripMenuItem.Checked Then
            pbCopterPos.Image = CustomIcon
            tsdbCopterIcon.Image = GetCopterIcon(CustomIcon)
        End If

    End Sub

    ''' <summary>
    ''' Proove, if Settings window is opened and show it if not
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        ' MapSettings is shown as an owned window and opened only once.
        If Not MapSettings.Visible Then
            MapSettings.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Copter turn visualisation on loading Map
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimerCopterTurn_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCopterTurn.Tick
        ' Each tick turns the icon 10 degrees further, so the angle runs 0, 10, ..., 350 and
        ' starts again.
        rotateCopter += 10
        If rotateCopter > 359 Then
            rotateCopter = 0
        End If

        'Get copter icon from resource
        Dim icon As Bitmap
        If QuadToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Q4_)
        ElseIf QuadXToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Q4x)
        ElseIf HexaToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Hexa)
        ElseIf Y6ToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Y6)
        ElseIf OctoToolStripMenuItem.Checked Then
            icon = New Bitmap(My.Resources.Octo)
        Else
            icon = New Bitmap(CustomIcon)
        End If

        'Draw current copter pos to picture
        Dim g_icon As Graphics = Graphics.FromImage(icon)
        ' The custom icon is kept for later turns; any other shown image is this timer's or a
        ' resource copy.
        If pbCopterPos.Image IsNot Nothing AndAlso pbCopterPos.Image IsNot CustomIcon Then pbCopterPos.Image.Dispose()
        ' A fresh rotated copy is shown on each tick; the working bitmap is disposed right after.
        pbCopterPos.Image = OSD.RotateImage(icon, rotateCopter)
        'Cleanup
        icon.Dispose()
        g_icon.Dispose()
        pbCopterPos.Refresh()
    End Sub

    Private Function GetCopterIcon(ByVal img As Image) As Image
        ' Makes a 16 by 16 thumbnail: the source is scaled to 24 by 24 and drawn at (-4, -4), so 4
        ' pixels are cut off each edge and the middle stays.
        Dim im As Image = New Bitmap(16, 16)
        Dim g As Graphics = Graphics.FromImage(im)
        g.DrawImage(img, -4, -4, 24, 24)

        Return im
    End Function

    Private Sub TimerHideTs_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerHideTs.Tick
        ' While any drop-down of the toolbar is open, the strip stays visible, and the timer tries
        ' again on its next tick.
        If tsdbCopterIcon.Pressed Or tsdbPath.Pressed Or tsdbMapStyle.Pressed Or tsbZoom.Pressed Then
            Exit Sub
        End If

        TimerHideTs.Enabled = False
        ToolStrip1.Visible = False
    End Sub

    Private Sub ToolStrip1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseLeave
        ' Leaving the toolbar starts the hide delay; moving over it again stops the delay.
        TimerHideTs.Enabled = True
    End Sub

    Private Sub ToolStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseMove
        TimerHideTs.Enabled = False
    End Sub

    ''' <summary>
    ''' Map styles limit the picture to 640 by 640, the largest size requested; No map lifts both
    ''' limits.
    ''' </summary>
    Private Sub RestrictSize(ByVal doRestict As Boolean)
        If doRestict Then
            ' A maximized window cannot be resized, so it is restored to normal first.
            If Me.WindowState = FormWindowState.Maximized Then
                Me.WindowState = FormWindowState.Normal
            End If
            If pbCourse.Width > 640 Or pbCourse.Height > 640 Then
                ' Anchoring to the top-left only while the size is set keeps the form's layout
                ' from stretching the picture box back. The form is then sized to the picture plus
                ' its border and the status strip, and the full anchors are restored.
                pbCourse.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                pbCourse.Size = New Size(640, 640)
                pbCourse.MaximumSize = New Size(640, 640)
                Me.Width = pbCourse.Width + (Me.Width - Me.ClientRectangle.Width)
                Me.Height = pbCourse.Height + StatusStrip1.Height + (Me.Height - Me.ClientRectangle.Height)
                pbCourse.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                Me.MaximumSize = Me.Size
            Else
                pbCourse.MaximumSize = New Size(640, 640)
                Me.MaximumSize = New Size(640 + (Me.Width - Me.ClientRectangle.Width), 640 + StatusStrip1.Height + (Me.Height - Me.ClientRectangle.Height))
            End If
            Me.MaximizeBox = False
        Else
            ' A maximum size of 0 by 0 means no limit in Windows Forms.
            pbCourse.MaximumSize = New Size(0, 0)
            Me.MaximumSize = New Size(0, 0)
            Me.MaximizeBox = True
        End If
    End Sub

    ''' <summary>
    ''' Wheel down zooms out while the level stays above zero, and wheel up zooms in up to 23. The
    ''' centre is moved with the old scale before NewZoom.
    ''' </summary>
    Private Sub Map_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If e.Delta < 0 Then
            If zoom - 1 > 0 Then
                zoom -= 1
                ' This label has no "&", so UpdateMap does not read it as Auto and keeps the wheel
                ' level.
                tsbZoom.Text = "Zoom(" + CStr(zoom) + ")"
                ' The centre moves away from the pointer by its full offset, so the place under
                ' the pointer keeps its position: an offset of d pixels becomes 2d / r degrees
                ' from the new centre, which is d pixels at half the scale.
                avgLon += (pbCourse.Width / 2 - e.Location.X) / XPixelsToDegreesRatio
                avgLat += (e.Location.Y - pbCourse.Height / 2) / YPixelsToRadiansRatio * 39
                NewZoom(zoom)
                FullMapDrawn = False

                ' Full mode needs no flag, because the cleared FullMapDrawn already makes
                ' UpdatePath redraw everything.
                If Not FullToolStripMenuItem.Checked Then
                    zoomedOrMoved = True
                End If
                If Not NoMapToolStripMenuItem.Checked Then
                    TimerReloadMap.Enabled = False
                    TimerReloadMap.Enabled = True
                End If

                UpdatePos()
                ' Calling the move handler updates the status-bar coordinates at the new zoom for
                ' the pointer's position.
                pbCourse_MouseMove(Me, e)

            End If
        Else
            If zoom + 1 < 24 Then
                zoom += 1
                tsbZoom.Text = "Zoom(" + CStr(zoom) + ")"
                ' The centre moves halfway toward the pointer, so the place under it keeps its
                ' position: an offset d becomes d / r - d / (2r) degrees, which is d pixels at the
                ' doubled scale 2r.
                avgLon += (e.Location.X - pbCourse.Width / 2) / XPixelsToDegreesRatio / 2
                avgLat += (pbCourse.Height / 2 - e.Location.Y) / YPixelsToRadiansRatio * 39 / 2
                NewZoom(zoom)
                FullMapDrawn = False

                If Not FullToolStripMenuItem.Checked Then
                    zoomedOrMoved = True
                End If
                If Not NoMapToolStripMenuItem.Checked Then
                    TimerReloadMap.Enabled = False
                    TimerReloadMap.Enabled = True
                End If

                UpdatePos()
                pbCourse_MouseMove(Me, e)


            End If
        End If

    End Sub

    Private Sub tsbDrawWaypoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDrawWaypoints.Click
        DrawWaypoints()
    End Sub

    Private Sub TimerMove_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerMove.Tick
        ' One-shot: after a drag or zoom the path is redrawn once at the new centre, with Full
        ' mode set to draw again.
        TimerMove.Enabled = False
        FullMapDrawn = False
        UpdatePos()
    End Sub

    Private Sub TimerReloadMap_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerReloadMap.Tick
        ' One-shot: requests the map once dragging or zooming has paused, or once a refused
        ' request is asked again.
        TimerReloadMap.Enabled = False
        FullMapDrawn = False
        tsbReload_Click(Me, Nothing)
    End Sub
End Class
