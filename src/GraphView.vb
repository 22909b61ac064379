' Plots chosen telemetry series of the loaded track points in one window, with three picture
' boxes: pbV for the value scale, pbT for point-index labels and the legend, and pbGraph for the
' grid and curves. UpdateGraph is the one render path. It picks the point range, can rescan the
' combined min/max, derives the scales, and redraws all three bitmaps. Mouse drags only change the
' shared view state (highvalue/lowvalue, xOffset, Tx) and enable TimerUpdate, whose tick redraws
' once. The time marker is shared through Main.SyncTime(Me) and placed by SyncTime, which reads
' the range and scales UpdateGraph last set. Window bounds are stored in Main's per-view arrays,
' and a user close only hides the form.
Imports System.Drawing.Drawing2D

Public Class GraphView
    ''' <summary>
    ''' Slot of this view in Main's per-view arrays (MKGraphPos, MKGraphSiz, _graphValues,
    ''' _graphView); every lookup in this class uses it.
    ''' </summary>
    Public Index As Integer
    ''' <summary>
    ''' Vy is value units per pixel, set by UpdateGraph. Tx is ten times the pixels per point: the
    ''' default 10 gives 1 px per point, and 5 gives 0.5 px per point.
    ''' </summary>
    Dim zoomV As Double, zoomT As Double, Vy As Double, Tx As Double = 10
    ''' <summary>
    ''' Last mouse positions of the value-zoom, time-zoom and pan drags; each MouseMove works on the
    ''' difference from them and then overwrites them.
    ''' </summary>
    Dim vZoomLast As Integer, tZoomLast As Integer, xyMoveLast As Point
    ''' <summary>
    ''' Pan in points, not pixels: point i is drawn at x = (i + xOffset - firstSeg) * (Tx / 10).
    ''' </summary>
    Dim xOffset As Double
    ''' <summary>
    ''' highvalue/lowvalue are the visible value range that drags change; the orig pair is the
    ''' rounded scanned range that resets go back to. The 0 and 1E+18 starts are overwritten by the
    ''' first scan.
    ''' </summary>
    Dim highvalue As Double = 0, lowvalue As Double = 1E+18, orighighvalue As Double = 0, origlowvalue As Double = 1E+18
    ''' <summary>
    ''' Inclusive index range of track points drawn, chosen at the start of every UpdateGraph.
    ''' </summary>
    Dim firstSeg As Long, lastSeg As Long
    Public GVName As String = ""
    ''' <summary>
    ''' MouseEntered lets only the first mouse move after entering reveal the toolbar. MovedOut is
    ''' set by moving the form, pbT or pTime, and makes the next MouseEnter skip the border restore
    ''' once.
    ''' </summary>
    Dim MouseEntered As Boolean
    Dim MovedOut As Boolean

    Public Sub New()
        InitializeComponent()
        ' pbGraph_MouseDown has no Handles clause, so this line is its only wiring; without it,
        ' left-click time sync and right-click reset stop working.
        AddHandler pbGraph.MouseDown, AddressOf pbGraph_MouseDown
    End Sub

    Private Sub GraphView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Visible = False
        Main.UpdateOpenGraphsIndicator()
    End Sub

    ''' <summary>
    ''' The bounds are stored on every move, so Main always holds this view's latest position and
    ''' size.
    ''' </summary>
    Private Sub GraphView_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        MovedOut = True
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Main.MKGraphPos(Index) = Me.Location
        Main.MKGraphSiz(Index) = Me.Size
    End Sub

    Private Sub GraphView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The resize only enables TimerWinSizeChanged, whose tick turns itself off. A burst of
        ' resize events therefore gives one redraw per timer interval, not one per event.
        If Me.Visible = True And Not Me.WindowState = FormWindowState.Minimized Then TimerWinSizeChanged.Enabled = True
    End Sub

    Private Sub GraphView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Text = "GraphView " & Index + 1 & " (" & GVName & ")"
        If Main.isLoading Then Exit Sub
        ' True, True rescans the value range and resets pan and time scale before the first draw;
        ' SyncTime comes after so it uses the new range.
        UpdateGraph(True, True)
        SyncTime()
    End Sub

    Private Sub tsbSelectValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectValues.Click
        ' Centres the value-selection window horizontally over this view and puts it 30 px below
        ' the view's top.
        Main._graphValues(Index).Left = Main._graphView(Index).Left + Main._graphView(Index).Width / 2 - Main._graphValues(Index).Width / 2
        Main._graphValues(Index).Top = Main._graphView(Index).Top + 30
        ' Shown with this view as owner, and only when hidden, so a second click just moves it.
        If Main._graphValues(Index).Visible = False Then Main._graphValues(Index).Show(Main._graphView(Index))
    End Sub

    Private Sub tsbFitX_Click(sender As System.Object, e As System.EventArgs) Handles tsbFitX.Click
        ' reset and fit together: restores the saved range, zero pan and Tx 10, then scales x to
        ' fit before the marker is placed again.
        UpdateGraph(False, True, True)
        SyncTime()
    End Sub

    ''' <summary>
    ''' getNewLowHigh rescans the selected series for the combined min/max; reset restores the saved
    ''' range, zero pan and Tx 10; fit scales x so the point range fits the width.
    ''' </summary>
    Sub UpdateGraph(getNewLowHigh As Boolean, reset As Boolean, Optional fit As Boolean = False)
        Dim d As Double
        ' With no points, a zero-height plot or a load in progress, it returns and leaves the
        ' previous images in place.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Or pbGraph.Height = 0 Or Main.isLoading Then Exit Sub
        ' A grid selection limits the drawn range; with both bounds 0 the whole track is drawn.
        If GridView.firstselected <> 0 Or GridView.lastselected <> 0 Then
            firstSeg = GridView.firstselected
            lastSeg = GridView.lastselected
        Else
            firstSeg = 0
            lastSeg = Main.MKGPX.trk.trkseg.trkpt.Length - 1
        End If
        ' A bad file or an empty selection blanks all three panels instead of drawing empty axes.
        If Main.BadGPXFile Or Main._graphValues(Index).lwSel.Items.Count = 0 Then
            pbGraph.Image = Nothing
            pbV.Image = Nothing
            pbT.Image = Nothing
            Exit Sub
        End If
        If reset Then
            highvalue = orighighvalue
            lowvalue = origlowvalue
            xOffset = 0
            Tx = 10
        End If
        If fit Or tsbFitX.Checked Then
            ' Fit only shrinks: when the points already fit, Tx keeps its value unless the fit
            ' button is checked. Example: width 805 and 1600 points give Tx = 10 * 800 / 1600 = 5,
            ' so half a pixel per point.
            If lastSeg - firstSeg + 1 > pbGraph.Width Or tsbFitX.Checked Then
                Tx = 10 * (pbGraph.Width - 5) / (lastSeg - firstSeg + 1)
            End If
        End If
        Dim y, x As Integer
        Dim i1, i2 As Integer
        ' y is the usable plot height, used as the bottom of the value axis; x is the end of the
        ' zero line.
        y = pbGraph.Height - 2
        x = pbGraph.Width - 2
        If getNewLowHigh Then
            highvalue = 0
            lowvalue = 1E+18
            Dim v As Double
            ' item.Name holds a numeric code, 0 to 71, that picks the data field and is compared
            ' as a number; item.Text is the display name used by the legend. This Select must stay
            ' in step with the one in the drawing loop, or curves fall outside the scanned range.
            For Each item As ListViewItem In Main._graphValues(Index).lwSel.Items
                For i As Long = firstSeg To lastSeg
                    Select Case item.Name
                        Case 0
                            v = Main.MKGPX.trk.trkseg.trkpt(i).lat
                        Case 1
                            v = Main.MKGPX.trk.trkseg.trkpt(i).lon
                        Case 2
                            Select Case Main.UNIT
                                Case 0, 1
                                    v = CInt(Main.MKGPX.trk.trkseg.trkpt(i).ele)
                                Case 2
                                    ' CInt rounds elevation to whole units before the feet factor,
                                    ' as the drawing loop does.
                                    v = CInt(Main.MKGPX.trk.trkseg.trkpt(i).ele) * 3.28083
                            End Select
                        Case 3
                            v = Main.MKGPX.trk.trkseg.trkpt(i).sat
                        Case 4
                            Select Case Main.UNIT
                                Case 0
                                    ' UNIT 0 keeps raw altimeter counts (the legend shows 1=5cm);
                                    ' UNIT 1 gives metres and UNIT 2 feet. Example: 200 counts
                                    ' give 10 m or about 32.8 ft.
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
                                Case 1
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0) * 5 / 100 'convert to m
                                Case 2
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0) * 5 * 0.0328083
                            End Select
                        Case 5
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Variometer
                        Case 6
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Course
                        Case 7
                            Select Case Main.UNIT
                                Case 0
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed 'cm/s
                                Case 1
                                    ' Ground speed is stored in cm/s. Example: 1000 cm/s gives 36
                                    ' km/h, or about 22.37 mph.
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed * 3.6 / 100
                                Case 2
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed * 2.236936 / 100
                            End Select
                        Case 8
                            Select Case Main.UNIT
                                Case 0
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed 'cm/s
                                Case 1
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed / 100 'cm/s -> m/s
                                Case 2
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed * 0.0328084 'cm/s -> ft/s
                            End Select
                        Case 9
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Voltage
                        Case 10
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Current
                        Case 11
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Capacity
                        Case 12
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Voltage * Main.MKGPX.trk.trkseg.trkpt(i).ext.Current
                        Case 13
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCQuality
                        Case 14
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCRSSI
                        Case 15
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Compass(0)
                        Case 16
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Compass(1)
                        Case 17
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.NickAngle
                        Case 18
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.RollAngle
                        Case 19
                            If Not Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetField = "" Then
                                v = Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetField
                            Else
                                v = 0
                            End If
                        Case 20
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetInclination(0)
                        Case 21
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetInclination(1)
                        Case 22 To 33
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(CInt(item.Name - 22)) / 10 'motors have 1 post digit
                        Case 34 To 45
                            Select Case Main.UNIT
                                Case 0, 1
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(CInt(item.Name - 34))
                                Case 2
                                    ' Fahrenheit from Celsius. Example: 40 °C gives 104 °F.
                                    v = 1.8 * Main.MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(CInt(item.Name - 34)) + 32
                            End Select
                        Case 46
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.AvailableMotorPower
                        Case 47
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.FC_I2C_ErrorCounter
                        Case 48 To 51
                            If item.Name = 48 Then
                                ' Only the first analog input gets "0x" replaced by "&h", so VB's
                                ' string-to-number conversion reads it as hexadecimal.
                                v = Main.MKGPX.trk.trkseg.trkpt(i).ext.AnalogInputs(item.Name - 48).Replace("0x", "&h")
                            Else
                                v = Main.MKGPX.trk.trkseg.trkpt(i).ext.AnalogInputs(item.Name - 48)
                            End If
                        Case 52 To 54
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.Servo(item.Name - 52)
                        Case 55
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetBearing
                        Case 56
                            Select Case Main.UNIT
                                Case 0
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance
                                Case 1
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance / 100
                                Case 2
                                    v = Math.Round(Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance * 0.0328083, 2)
                            End Select
                        Case 57 To 68
                            ' With more than three stick values the code indexes directly; with
                            ' three or fewer, only codes 57 to 59 read a value and the rest count
                            ' as 0.
                            If Main.MKGPX.trk.trkseg.trkpt(i).ext.RCSticks.Length > 3 Then
                                v = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCSticks(item.Name - 57)
                            Else
                                If item.Name < 60 Then
                                    v = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCSticks(item.Name - 57)
                                Else
                                    v = 0
                                End If
                            End If
                        Case 69 To 71
                            v = Main.MKGPX.trk.trkseg.trkpt(i).ext.GPSSticks(item.Name - 69)
                    End Select
                    ' One min/max is shared by all selected series, so every curve uses the same
                    ' value axis.
                    If v > highvalue Then highvalue = v
                    If v < lowvalue Then lowvalue = v
                    ' Messages are pumped after each point so the window stays responsive during a
                    ' long scan.
                    Application.DoEvents()
                Next
            Next
            ' The saved range is rounded to two decimals, so a reset can differ slightly from the
            ' exact extremes.
            orighighvalue = Math.Round(highvalue, 2)
            origlowvalue = Math.Round(lowvalue, 2)
        End If
        ' Both branches give (high-low)/y. Example: 20..120 over y 235 gives about 0.4255. A zero
        ' range makes y/0 infinite and Vy 0, which the plotting step skips dividing by.
        If highvalue - lowvalue >= y Then
            Vy = (highvalue - lowvalue) / y
        ElseIf highvalue - lowvalue < y Then
            Vy = 1 / (y / (highvalue - lowvalue))
        End If

        If pbV.Image IsNot Nothing Then pbV.Image.Dispose()
        pbV.Image = New Bitmap(pbV.Width, pbV.Height)
        Dim gv As Graphics = Graphics.FromImage(pbV.Image)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far
        gv.DrawString(CStr(Math.Round(highvalue, 0)), New Font("Tahoma", 7), Brushes.Magenta, pbV.Width, 0, sf)
        gv.DrawString(CStr(Math.Round(lowvalue, 0)), New Font("Tahoma", 7), Brushes.Magenta, pbV.Width, pbV.Height - 10, sf)
        ' Middle label: the rounded sum integer-divided by 2. Example: high 120 and low 20 give
        ' 140 \ 2 = 70.
        gv.DrawString(CStr(CLng(Math.Round(highvalue + lowvalue)) \ 2), New Font("Tahoma", 7), Brushes.Magenta, pbV.Width, (pbV.Height - 13) / 2, sf)
        If pbT.Image IsNot Nothing Then pbT.Image.Dispose()
        pbT.Image = New Bitmap(pbT.Width, pbT.Height)
        Dim gt As Graphics = Graphics.FromImage(pbT.Image)
        ' A label every 30 points, the same spacing as the vertical grid lines, skipping the 30
        ' points at each end. Each label is moved left about 5 px per digit plus 3. Example:
        ' firstSeg 0, Tx 10, pan 0, i 30 gives 30 - 10 - 3 = 17 px for the text "31".
        For i As Long = firstSeg + 30 To lastSeg - 30 Step 30
            i1 = (xOffset + i - firstSeg) * (Tx / 10) - i.ToString.Length * 5 - 3
            gt.DrawString(CStr(i + 1), New Font("Tahoma", 7), Brushes.Magenta, i1, 0)
        Next
        i1 = (xOffset) * (Tx / 10)
        ' Indices are shown 1-based, as above; the last label is right-aligned by sf.
        gt.DrawString(CStr(firstSeg + 1), New Font("Tahoma", 7), Brushes.Magenta, i1, 0)
        i1 = (lastSeg - firstSeg + 1 + xOffset) * (Tx / 10)
        gt.DrawString(CStr(lastSeg + 1), New Font("Tahoma", 7), Brushes.Magenta, i1, 0, sf)
        Dim myBrush As Brush = Nothing
        Dim Xpos As Integer = 0
        Dim Ypos As Integer = 10
        ' Legend: one bracketed name-and-unit entry per selected series. GetColor(j) matches the
        ' curve colour, since the curves use item.Index, the same list position.
        For j As Integer = 0 To Main._graphValues(Index).lwSel.Items.Count - 1
            Dim s As String = ""
            myBrush = New SolidBrush(GetColor(j))
            Select Case Main._graphValues(Index).lwSel.Items(j).Text
                Case "Elevation"
                    Select Case Main.UNIT
                        Case 0, 1
                            s = "(m)"
                        Case 2
                            s = "(ft)"
                    End Select
                Case "Altitude"
                    Select Case Main.UNIT
                        Case 0
                            s = "(1=5cm)"
                        Case 1
                            s = "(m)"
                        Case 2
                            s = "(ft)"
                    End Select
                Case "GroundSpeed"
                    Select Case Main.UNIT
                        Case 0
                            s = "(cm/s)"
                        Case 1
                            s = "(km/h)"
                        Case 2
                            s = "(mph)"
                    End Select
                Case "VerticalSpeed"
                    Select Case Main.UNIT
                        Case 0
                            s = "(cm/s)"
                        Case 1
                            s = "(m/s)"
                        Case 2
                            s = "(ft/s)"
                    End Select
                Case "TargetDistance"
                    Select Case Main.UNIT
                        Case 0
                            s = "(cm)"
                        Case 1
                            s = "(m)"
                        Case 2
                            s = "(ft)"
                    End Select
                Case Else
                    If Main._graphValues(Index).lwSel.Items(j).Text.StartsWith("BL_Temp") Then
                        Select Case Main.UNIT
                            Case 0, 1
                                s = "(°C)"
                            Case 2
                                s = "(°F)"
                        End Select
                    End If
            End Select
            gt.DrawString("[" + Main._graphValues(Index).lwSel.Items(j).Text + s + "]", New Font("Courier New", 8), myBrush, Xpos, Ypos)
            ' Advances about 7 px per character of name, unit and one spacer.
            Xpos += (Main._graphValues(Index).lwSel.Items(j).Text.Length + s.Length + 1) * 7
            If j < Main._graphValues(Index).lwSel.Items.Count - 1 Then
                ' When the next entry would pass the right edge less 8 px, drawing wraps to y 20.
                If Xpos + (Main._graphValues(Index).lwSel.Items(j + 1).Text.Length + s.Length) * 7 > pbT.Width - 8 Then
                    Xpos = 0
                    Ypos = 20
                End If
            End If
        Next

        If pbGraph.Image IsNot Nothing Then pbGraph.Image.Dispose()
        pbGraph.Image = New Bitmap(pbGraph.Width, pbGraph.Height)
        Dim g As Graphics = Graphics.FromImage(pbGraph.Image)
        Dim P As Pen = New Pen(Color.FromArgb(200, 150, 255, 150), 1.0F)
        ' Anti-aliasing is applied only when the selection window's smoothing box is checked.
        If Main._graphValues(Index).cbSmoothing.Checked = True Then
            g.SmoothingMode = SmoothingMode.AntiAlias
        End If
        Dim flagDraw As Boolean = False
        P.Dispose()
        P = New Pen(Color.FromArgb(25, 25, 45))
        ' These two lines leave i1 as the pan in pixels minus the nearest whole multiple of the
        ' grid step (one line per 30 points, at least 1 px). The division rounds, so the result can
        ' be negative. Example: Tx 10, xOffset 45 gives 1.5, rounded to 2, then 45 - 60 = -15.
        Dim gridStep As Double = Math.Max(1, Math.Round(30 * (Tx / 10), 0))
        i1 = xOffset * (Tx / 10) / gridStep
        i1 = xOffset * (Tx / 10) - gridStep * i1
        '#Vertial lines
        For i As Integer = 0 + i1 To pbGraph.Width Step gridStep
            If i < 0 Then Continue For
            g.DrawLine(P, i, 0, i, pbGraph.Height)
        Next
        '#/Vertial lines
        '#horizontal lines
        For i As Integer = 1 To 9
            ' Nine lines at tenths of the height, with the middle one brighter. Example: height
            ' 240 puts them at 23, 47, ... 215.
            i1 = (pbGraph.Height / 10 * i) - 1
            P.Dispose()
            If i = 5 Then
                P = New Pen(Color.FromArgb(40, 40, 60))
            Else
                P = New Pen(Color.FromArgb(25, 25, 45))
            End If
            g.DrawLine(P, 0, i1, pbGraph.Width, i1)
        Next
        '#/horizontal lines

        '##########################################################
        '###################### Draw Graphs #######################
        '##########################################################
        For Each item As ListViewItem In Main._graphValues(Index).lwSel.Items
            ' The sentinel makes the first segment start at the first point's own height, so no
            ' line is drawn up from elsewhere.
            Dim lastHeight As Integer = -999999999
            For i As Long = firstSeg To lastSeg
                ' Reset per point so a case that sets nothing, such as missing higher stick
                ' channels, plots 0.
                d = 0
                Select Case item.Name
                    Case 0
                        d = Main.MKGPX.trk.trkseg.trkpt(i).lat
                    Case 1
                        d = Main.MKGPX.trk.trkseg.trkpt(i).lon
                    Case 2
                        Select Case Main.UNIT
                            Case 0, 1
                                d = CInt(Main.MKGPX.trk.trkseg.trkpt(i).ele)
                            Case 2
                                d = CInt(Main.MKGPX.trk.trkseg.trkpt(i).ele) * 3.28083
                        End Select
                    Case 3
                        d = Main.MKGPX.trk.trkseg.trkpt(i).sat
                    Case 4
                        Select Case Main.UNIT
                            Case 0
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
                            Case 1
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0) * 5 / 100 'convert to m
                            Case 2
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0) * 5 * 0.0328083
                        End Select
                    Case 5
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Variometer
                    Case 6
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Course
                    Case 7
                        Select Case Main.UNIT
                            Case 0
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed 'cm/s
                            Case 1
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed * 3.6 / 100
                            Case 2
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed * 2.236936 / 100
                        End Select
                    Case 8
                        Select Case Main.UNIT
                            Case 0
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed 'cm/s
                            Case 1
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed / 100 'cm/s -> m/s
                            Case 2
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed * 0.0328084 'cm/s -> ft/s
                        End Select
                    Case 9
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Voltage
                    Case 10
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Current
                    Case 11
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Capacity
                    Case 12
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Voltage * Main.MKGPX.trk.trkseg.trkpt(i).ext.Current
                    Case 13
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCQuality
                    Case 14
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCRSSI
                    Case 15
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Compass(0)
                    Case 16
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Compass(1)
                    Case 17
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.NickAngle
                    Case 18
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.RollAngle
                    Case 19
                        If Not Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetField = "" Then
                            d = Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetField
                        Else
                            d = 0
                        End If
                    Case 20
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetInclination(0)
                    Case 21
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.MagnetInclination(1)
                    Case 22 To 33
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(CInt(item.Name - 22)) / 10 'motors have 1 post digit
                    Case 34 To 45
                        Select Case Main.UNIT
                            Case 0, 1
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(CInt(item.Name - 34))
                            Case 2
                                d = 1.8 * Main.MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(CInt(item.Name - 34)) + 32
                        End Select
                    Case 46
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.AvailableMotorPower
                    Case 47
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.FC_I2C_ErrorCounter
                    Case 48 To 51
                        If item.Name = 48 Then
                            d = Main.MKGPX.trk.trkseg.trkpt(i).ext.AnalogInputs(item.Name - 48).Replace("0x", "&h")
                        Else
                            d = Main.MKGPX.trk.trkseg.trkpt(i).ext.AnalogInputs(item.Name - 48)
                        End If
                    Case 52 To 54
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.Servo(item.Name - 52)
                    Case 55
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetBearing
                    Case 56
                        Select Case Main.UNIT
                            Case 0
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance
                            Case 1
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance / 100
                            Case 2
                                d = Math.Round(Main.MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance * 0.0328083, 2)
                        End Select
                    Case 57 To 68
                        ' Stick series can swing around zero, so a dashed zero line is drawn after
                        ' the curves.
                        flagDraw = True
                        If Main.MKGPX.trk.trkseg.trkpt(i).ext.RCSticks.Length > 3 Then
                            d = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCSticks(item.Name - 57)
                        Else
                            If item.Name < 60 Then
                                d = Main.MKGPX.trk.trkseg.trkpt(i).ext.RCSticks(item.Name - 57)
                            End If
                        End If
                    Case 69 To 71
                        flagDraw = True
                        d = Main.MKGPX.trk.trkseg.trkpt(i).ext.GPSSticks(item.Name - 69)
                End Select
                ' Colour by list position; every curve uses the same pen, so it is set before each
                ' segment.
                P.Color = GetColor(item.Index)
                ' Value to pixel: subtract low, divide by Vy, then flip because screen y grows
                ' downward. Example: low 20, high 120, y 235 (Vy about 0.4255) put the value 70 at
                ' 235 - 117.5, rounded to 118.
                d -= lowvalue
                If d <> 0 And Vy <> 0 Then d /= Vy
                d = y - d
                If lastHeight = -999999999 Then lastHeight = Math.Round(d)
                ' i1 and i2 are Integers, so both the shifted index and the scaled x are rounded
                ' to whole pixels.
                i1 = i + xOffset - firstSeg
                i2 = i + 1 + xOffset - firstSeg
                i1 *= (Tx / 10)
                i2 *= (Tx / 10)
                ' Each point draws one segment from x(i) to x(i + 1), going from the previous
                ' point's height to this one's.
                g.DrawLine(P, i1, lastHeight, i2, CInt(Math.Round(d)))
                lastHeight = Math.Round(d)
            Next
        Next
        If flagDraw Then
            Dim blackdash() As Single = {5, 2, 1, 2}
            Dim PB As New Pen(Color.DimGray, 1)
            PB.DashPattern = blackdash
            ' Same transform as the curves, applied to the value 0. Example: low -100, high 100, y
            ' 235 put it at about 117.5, mid-plot.
            d = 0 - lowvalue
            If d <> 0 And Vy <> 0 Then d /= Vy
            d = y - d
            g.DrawLine(PB, New Point(0, d), New Point(x, d))
            PB.Dispose()
        End If
        ' Only the drawing objects are disposed here; the bitmaps stay in the picture boxes until
        ' the next redraw disposes them.
        g.Dispose()

        gv.Dispose()
        gt.Dispose()
        sf.Dispose()
        P.Dispose()
        myBrush.Dispose()
    End Sub

    Sub Clear()
        ' Blanks all three panels without changing the view state, so the next UpdateGraph draws
        ' at the same zoom and pan.
        pbV.Image = Nothing
        pbT.Image = Nothing
        pbGraph.Image = Nothing
    End Sub

    ''' <summary>
    ''' Twelve translucent colours for list positions 0 to 11; any other index falls through and
    ''' returns the default Color value.
    ''' </summary>
    Private Function GetColor(index As Integer) As Color
        Select Case index
            Case 0 : Return Color.FromArgb(200, 150, 255, 150)
            Case 1 : Return Color.FromArgb(200, 150, 150, 255)
            Case 2 : Return Color.FromArgb(200, 255, 150, 150)
            Case 3 : Return Color.FromArgb(200, 255, 255, 150)
            Case 4 : Return Color.FromArgb(200, 150, 255, 255)
            Case 5 : Return Color.FromArgb(200, 255, 150, 255)
            Case 6 : Return Color.FromArgb(200, 100, 200, 200)
            Case 7 : Return Color.FromArgb(200, 200, 200, 150)
            Case 8 : Return Color.FromArgb(200, 200, 200, 100)
            Case 9 : Return Color.FromArgb(200, 250, 250, 250)
            Case 10 : Return Color.FromArgb(200, 100, 200, 100)
            Case 11 : Return Color.FromArgb(200, 150, 100, 100)
        End Select
    End Function

    '######################################################################################
    '############################### draw Value Zoom ######################################
    '######################################################################################
    Private Sub pbV_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbV.MouseDown
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Left button starts a value-zoom drag from this Y; right button restores only the
            ' value range and keeps pan and time scale.
            vZoomLast = e.Location.Y
            pbV.Cursor = Cursors.NoMoveVert
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ToolStrip1.Visible = False
            ResetGraph(False, True, False)
        End If
    End Sub

    Private Sub pbV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbV.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pbV.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub pbV_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbV.MouseMove
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        Dim c As Integer
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If vZoomLast > e.Location.Y Then
                If highvalue > lowvalue Then
                    c = vZoomLast - e.Location.Y
                    ' Dragging up narrows the range by 1/80 of the span per pixel at each end, but
                    ' only while high > low. low uses the span already cut at high. Example: 0..80
                    ' up 1 px gives high 79 and low 0.9875.
                    highvalue -= c * ((highvalue - lowvalue) / 80)
                    lowvalue += c * ((highvalue - lowvalue) / 80)
                End If
            Else
                c = e.Location.Y - vZoomLast
                ' Dragging down widens the range the same way. Example: 0..80 down 1 px gives high
                ' 81 and low -1.0125.
                highvalue += c * ((highvalue - lowvalue) / 80)
                lowvalue -= c * ((highvalue - lowvalue) / 80)
            End If
            vZoomLast = e.Location.Y
            ' Redrawing is left to TimerUpdate, so many mouse moves give one redraw per tick.
            TimerUpdate.Enabled = True
        End If
    End Sub

    '######################################################################################
    '############################### draw XY ##############################################
    '######################################################################################
    Private Sub pbGraph_MouseDown(sender As Object, e As MouseEventArgs)
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Left click stores the pan start and publishes the point under the cursor as the
            ' shared time.
            xyMoveLast = e.Location
            ' Inverse of the curve's x formula: x = (i + xOffset - firstSeg) * (Tx / 10).
            Dim i As Long = CLng(Math.Round(e.X / (Tx / 10) - xOffset + firstSeg))
            ' Clamped to the drawn range. Example: Tx 5, pan 0, firstSeg 100 and x 40 give 40 /
            ' 0.5 + 100 = 180.
            If i < firstSeg Then i = firstSeg
            If i > lastSeg Then i = lastSeg
            Main.SyncTime(Me) = i
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ToolStrip1.Visible = False
            ' Right click restores range, pan and time scale together.
            ResetGraph(True, True, True)
        End If
    End Sub

    Private Sub pbGraph_MouseUp(sender As Object, e As MouseEventArgs) Handles pbGraph.MouseUp
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pbGraph.Cursor = Cursors.Cross
            ' The marker moves only on release; a drag moves the curves, not the shared time.
            SyncTime()
        End If
    End Sub

    Private Sub pbGraph_MouseMove(sender As Object, e As MouseEventArgs) Handles pbGraph.MouseMove
        ' The toolbar appears only on the first move after entering, and only in the band as tall
        ' as the toolbar at the top.
        If MouseEntered And e.Y < ToolStrip1.Height Then ToolStrip1.Visible = True
        MouseEntered = False
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ToolStrip1.Visible = False
            If xyMoveLast.Y > e.Location.Y Then 'Left  VDrag
                If highvalue > lowvalue Then
                    Dim a As Double = xyMoveLast.Y - e.Location.Y
                    ' Vertical pan moves both ends by the dragged pixels times units per pixel.
                    ' Example: span 100 and height 237 (235 px) make a 47 px drag shift by 20
                    ' units.
                    a *= (highvalue - lowvalue) / (pbGraph.Height - 2)
                    highvalue -= a
                    lowvalue -= a
                End If
            ElseIf xyMoveLast.Y < e.Location.Y Then 'Right VDrag
                If highvalue > lowvalue Then
                    Dim a As Double = e.Location.Y - xyMoveLast.Y
                    a *= (highvalue - lowvalue) / (pbGraph.Height - 2)
                    highvalue += a
                    lowvalue += a
                End If
            End If
            If xyMoveLast.X > e.Location.X Then 'Right HDrag
                ' Horizontal pan turns pixels into points by dividing by Tx / 10, so xOffset stays
                ' in points at any zoom.
                xOffset -= (xyMoveLast.X - e.Location.X) / (Tx / 10)
            ElseIf xyMoveLast.X < e.Location.X Then 'Left HDrag
                xOffset += (e.Location.X - xyMoveLast.X) / (Tx / 10)
            End If
            xyMoveLast = e.Location
            TimerUpdate.Enabled = True
        End If
        ' Cursor value: units per pixel, span / (height - 2), times the pixels above the bottom,
        ' plus low. Example: low 20, high 120, height 237 and Y 118 give about 70.21.
        lblInfo.Text = CStr(Math.Round((highvalue - lowvalue) / 100 / ((pbGraph.Height - 2) / 100) * (pbGraph.Height - 1 - e.Y) + lowvalue, 3))
        ' The tooltip sits right of the cursor unless it would pass the right edge, and 10 px
        ' below unless it would pass the bottom.
        If e.X < pbGraph.Width - lblInfo.Width Then
            lblInfo.Left = e.X + 1
        Else
            lblInfo.Left = e.X - 1 - lblInfo.Width
        End If
        If e.Y + lblInfo.Height + 10 < pbGraph.Height Then
            lblInfo.Top = e.Y + 10
        Else
            lblInfo.Top = e.Y - 10 - lblInfo.Height
        End If
        lblInfo.Visible = True
    End Sub


    '######################################################################################
    '############################### draw Time Zoom #######################################
    '######################################################################################
    Private Sub pbT_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbT.MouseDown
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Left button starts a time-zoom drag from this X; right button restores only Tx and
            ' keeps the value range and pan.
            tZoomLast = e.Location.X
            pbT.Cursor = Cursors.NoMoveHoriz
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ToolStrip1.Visible = False
            ResetGraph(False, False, True)
        End If
    End Sub

    Private Sub pbT_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbT.MouseUp
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pbT.Cursor = Cursors.Default
            SyncTime()
        End If
    End Sub

    Private Sub pbT_MouseMove(sender As Object, e As MouseEventArgs) Handles pbT.MouseMove
        MovedOut = True
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim c As Double
            If tZoomLast > e.Location.X Then
                c = tZoomLast - e.Location.X
                ' xOffset is rescaled by the old Tx over the new Tx so the pan in pixels stays the
                ' same. The step c / Tx shrinks as Tx grows, and Tx stops at 1 (0.1 px per point).
                ' Example: Tx 10 and xOffset -100 dragged right 20 px give Tx 12 and xOffset about
                ' -83.3, still -100 px.
                xOffset *= Tx : Tx -= c / Tx
                If Tx < 1 Then Tx = 1
                xOffset /= Tx
            Else
                c = e.Location.X - tZoomLast
                xOffset *= Tx : Tx += c / Tx : xOffset /= Tx
            End If
            tZoomLast = e.Location.X
            TimerUpdate.Enabled = True
        End If
    End Sub

    '######################################################################################
    '############################### Reset ################################################
    '######################################################################################
    Private Sub ResetGraph(xy As Boolean, values As Boolean, time As Boolean)
        ' xy restores range and pan, values restores the range, and time restores Tx. The redraw
        ' neither rescans nor resets, and a checked fit button still refits Tx.
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If xy Then
            highvalue = orighighvalue
            lowvalue = origlowvalue
            xOffset = 0
        End If
        If values Then
            highvalue = orighighvalue
            lowvalue = origlowvalue
        End If
        If time Then Tx = 10
        UpdateGraph(False, False)
    End Sub

    Private Sub tsbReset_Click(sender As System.Object, e As System.EventArgs) Handles tsbReset.Click
        ' Same full reset and fit as the fit button.
        UpdateGraph(False, True, True)
        SyncTime()
    End Sub

    Private Sub TimerWinSizeChanged_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerWinSizeChanged.Tick
        TimerWinSizeChanged.Enabled = False
        ' Minimized bounds are not stored, as in GraphView_Move.
        If Not Me.WindowState = FormWindowState.Minimized Then
            Main.MKGraphPos(Index) = Me.Location
            Main.MKGraphSiz(Index) = Me.Size
        End If
        UpdateGraph(False, False)
    End Sub

    Sub SyncTime()
        ' The common time is the point index, clamped to the drawn range.
        Dim i As Long = Main.SyncTime(Me)
        If i < firstSeg Then i = firstSeg
        If i > lastSeg Then i = lastSeg
        ' Uses the same x formula as the curves, so the marker must be placed after any change to
        ' the range, pan or Tx.
        pTime.Left = CInt(7 * 5 + (i + xOffset - firstSeg) * (Tx / 10))
    End Sub

    Private Sub TimerUpdate_Tick(sender As System.Object, e As System.EventArgs) Handles TimerUpdate.Tick
        ' Turns itself off first, so each enable by a drag gives exactly one redraw.
        TimerUpdate.Enabled = False
        UpdateGraph(False, False)
    End Sub

    Private Sub GraphView_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, pbGraph.MouseEnter, pbV.MouseEnter, ToolStrip1.MouseEnter
        ' Works only while the form has focus. A pending MovedOut is cleared and this entry then
        ' changes no border.
        If Not Me.Focused Then Exit Sub
        MouseEntered = True
        If MovedOut Then
            MovedOut = False
            Exit Sub
        End If
        If Not Main.BorderlessGraphViewsToolStripMenuItem.Checked Then Exit Sub
        ' Turning the timer off and on restarts its countdown, so the border returns only after
        ' the mouse has stayed inside for a full interval.
        TimerWindowBoarderIn.Enabled = False
        TimerWindowBoarderIn.Enabled = True
    End Sub

    Private Sub ToolStrip1_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave, ToolStrip1.MouseLeave, pbGraph.MouseLeave, pbV.MouseLeave
        lblInfo.Visible = False
        ' Leaving restarts the countdown to hide the border and cancels a pending restore.
        TimerWindowBoarderOut.Enabled = False
        TimerWindowBoarderOut.Enabled = True
        TimerWindowBoarderIn.Enabled = False
    End Sub

    Private Sub TimerWindowBoarderOut_Tick(sender As Object, e As EventArgs) Handles TimerWindowBoarderOut.Tick
        ToolStrip1.Visible = False
        ' Only with the borderless option on does this tick stop its timer and remove the border.
        If Not Main.BorderlessGraphViewsToolStripMenuItem.Checked Then Exit Sub
        TimerWindowBoarderOut.Enabled = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
    End Sub

    Private Sub TimerWindowBoarderIn_Tick(sender As Object, e As EventArgs) Handles TimerWindowBoarderIn.Tick
        ' Restores the sizable border and cancels a pending hide, so the two timers never undo
        ' each other.
        TimerWindowBoarderIn.Enabled = False
        TimerWindowBoarderOut.Enabled = False
        FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
    End Sub

    Private Sub pTime_MouseMove(sender As Object, e As MouseEventArgs) Handles pTime.MouseMove
        ' Moving over the marker hides the toolbar and sets MovedOut, so returning to the plot
        ' does not restore the border.
        ToolStrip1.Visible = False
        MovedOut = True
    End Sub

End Class
