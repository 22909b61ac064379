' Draws one 640x480 on-screen-display frame into pbOSD for a single track point of the loaded log.
' The frame holds status icons, text readouts, a compass tape, altitude and speed tapes, a
' vertical-speed pointer and a rolling pitch ladder. UpdateOSD is the only entry point: it creates
' the bitmap and stores its Graphics in g, and the DrawString and DrawStringErr helpers draw
' through g, so they only work during that call. The ladder is drawn through hp onto a separate
' bitmap by DrawLadder and DrawHL, then rotated by RotateImage and drawn onto the frame. Flag
' fields are hex strings, and rewriting "0x" to "&H" lets CInt parse them before bit tests against
' Main.ErrorCodesBits.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Math

Public Class OSD

    Dim g As Graphics 'Graphics var for pbOSD (background pic)
    Dim hp As Graphics 'Graphics var for bap (helper pic)
    ''' <summary>
    ''' Set only when drawbetweens is True. The compass, altitude, vertical speed, ground speed,
    ''' roll and nick blends only use it when it lies between 1 and the last point index.
    ''' </summary>
    Dim nextSynctime As Integer
    Dim OSDFont As Font

    ''' <summary>
    ''' settime indexes trkpt. When drawbetweens is set, each value is blended tick/10 of the way
    ''' toward the point at nextSynctime, because the difference is divided by 10/tick. For example,
    ''' with tick=3 a change from 100 to 200 gives 130. If tick is left at 0, 10/0 is Infinity in
    ''' floating division, so the blend stays at the settime value.
    ''' </summary>
    Public Sub UpdateOSD(ByVal settime As Integer, Optional ByVal drawbetweens As Boolean = False, Optional ByVal tick As Integer = Nothing)
        ' No frame is drawn for a log flagged bad or one with no points, and pbOSD keeps its
        ' previous image.
        If Main.BadGPXFile Then Exit Sub
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        Dim sFormat As New System.Drawing.StringFormat
        sFormat.Alignment = StringAlignment.Far
        Dim dir As Integer
        Dim alti As Double
        Dim dvert As Double
        Dim pbcriteria As Double
        ' The old frame is disposed before it is replaced. g must point at the new bitmap before
        ' any DrawString call below.
        If pbOSD.Image IsNot Nothing Then pbOSD.Image.Dispose()
        pbOSD.Image = New Bitmap(640, 480)
        g = Graphics.FromImage(pbOSD.Image)
        g.InterpolationMode = InterpolationMode.High
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.DrawImage(My.Resources.SAT, 10, 5)
        ' Satellite count and time are drawn in white when NCFlag has ErrorCodesBits(7) set, and
        ' in red otherwise.
        If ((CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(7)) = Main.ErrorCodesBits(7)) Then
            DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).sat & "  " & Main.MKGPX.trk.trkseg.trkpt(settime).time.ToLongTimeString, 31, 3)
        Else
            DrawStringErr(Main.MKGPX.trk.trkseg.trkpt(settime).sat & "  " & Main.MKGPX.trk.trkseg.trkpt(settime).time.ToLongTimeString, 31, 3)
        End If
        g.DrawImage(My.Resources.BAT, 10, 29)
        DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Capacity & " mAh", 31, 27)
        ' Readouts depend on Main.UNIT. The raw altimeter counts 5 cm steps, so in metric 200
        ' becomes 200*5/100 = 10 m, and in imperial 200*5*0.0328083 ≈ 32.8 ft. Ground speed is in
        ' cm/s, so 500 becomes 500*3.6/100 = 18 km/h or 500*2.236936/100 ≈ 11.2 mph.
        Select Case Main.UNIT
            Case 0 'Raw
                DrawString("Ele: " & Round(CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ele), 1) & " m", 480, 27)
                DrawString("Alt: " & Round(CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Altimeter(0)), 1) & " (1=5cm)", 480, 50)
                DrawString("Spd: " & Main.MKGPX.trk.trkseg.trkpt(settime).ext.GroundSpeed & " cm/s", 480, 73)
            Case 1 'Metric / eV
                DrawString("Ele: " & Round(CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ele), 1) & " m", 480, 27)
                DrawString("Alt: " & Round((CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Altimeter(0)) * 5) / 100, 1) & " m", 480, 50)
                DrawString("Spd: " & Round(Main.MKGPX.trk.trkseg.trkpt(settime).ext.GroundSpeed * 3.6 / 100, 1) & " km/h", 480, 73)
            Case 2 'Imperial
                DrawString("Ele: " & Round(CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ele) * 3.28083, 1) & " ft", 480, 27)
                DrawString("Alt: " & Round((CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Altimeter(0)) * 5) * 0.0328083, 1) & " ft", 480, 50)
                DrawString("Spd: " & Round(Main.MKGPX.trk.trkseg.trkpt(settime).ext.GroundSpeed * 2.236936 / 100, 1) & " mph", 480, 73)
        End Select
        ' Power is current multiplied by voltage.
        DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Current * Main.MKGPX.trk.trkseg.trkpt(settime).ext.Voltage & " W", 31, 75)
        ' FCFlags2(0) bits 6 and 7 choose the up and down arrow icons on the right edge, and both
        ' can show at once.
        If ((CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(6)) = Main.ErrorCodesBits(6)) Then g.DrawImage(My.Resources.vUP, 618, 202)
        If ((CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(7)) = Main.ErrorCodesBits(7)) Then g.DrawImage(My.Resources.vDOWN, 618, 254)
        Dim whitepen As New Pen(Color.White, 2)
        If drawbetweens Then
            nextSynctime = VirtualOSD.NextInterpSyncTime
            If nextSynctime <= Main.MKGPX.trk.trkseg.trkpt.Length - 1 And nextSynctime > 0 Then
                Dim whole As Integer = Main.MKGPX.trk.trkseg.trkpt(settime).ext.Compass(0)
                Dim wholen As Integer = Main.MKGPX.trk.trkseg.trkpt(nextSynctime).ext.Compass(0)
                ' Handles headings that cross north. Both headings are shifted by d so the pair no
                ' longer straddles 0/360, then d is subtracted again. For example 350→10 with
                ' tick=5: d=10, the pair becomes 0→20, and 0+20/2−10 = 0.
                If whole > 190 And wholen < 150 Then
                    Dim d As Integer = 360 - whole
                    whole = 0
                    wholen = wholen + d
                    dir = CInt(whole + (wholen - whole) / (10 / tick) - d)
                ElseIf whole < 150 And wholen > 190 Then
                    Dim d As Integer = 360 - wholen
                    wholen = 0
                    whole = whole + d
                    dir = CInt(whole + (wholen - whole) / (10 / tick) - d)
                Else
                    dir = CInt(whole + (wholen - whole) / (10 / tick))
                End If
                ' Folds the blended heading back into 0..359. A result of −4 becomes 356.
                If dir >= 360 Then dir = dir - 360
                If dir <= -370 Then dir = dir + 360
                If dir < 0 Then dir = dir + 360
            Else
                dir = Main.MKGPX.trk.trkseg.trkpt(settime).ext.Compass(0)
            End If
        Else
            dir = Main.MKGPX.trk.trkseg.trkpt(settime).ext.Compass(0)
        End If
        DrawString("Dir: " & dir & "°", 480, 3)
        ' vDir is the last decimal digit of the heading times 8, because the tape uses 8 px per
        ' degree. For dir=237, vDir=56, so the tape shifts left by 7 degrees' worth.
        Dim vDir As Integer = CInt(dir.ToString.Substring(dir.ToString.Length - 1) * 8)
        Dim tickLabel As String = ""
        ' Ticks are drawn every 20 px (2.5°), and only those landing between x=180 and x=460
        ' appear. Every 80 px is a major tick labelled in tens of degrees.
        For i = 100 To 540 Step 20
            If i - vDir > 180 And i - vDir < 460 Then
                If i Mod 80 = 0 Then
                    g.DrawLine(whitepen, i - vDir, 0, i - vDir, 12)
                    ' The label is the heading rounded down to tens, minus (400 − i/8). For
                    ' dir=237: i=320 gives 230−360 = −130, which folds to 230, drawn at x=264.
                    ' i=400 gives 240 and i=240 gives 220.
                    tickLabel = dir - vDir / 8 - (400 - i / 8)
                    If tickLabel >= 360 Then tickLabel = tickLabel - 360
                    If tickLabel <= -370 Then tickLabel = tickLabel + 360
                    If tickLabel < 0 Then tickLabel = tickLabel + 360
                    ' tickLabel is a String holding a number, so these cases compare numerically.
                    ' Exact multiples of 90 are replaced by compass letters.
                    Select Case tickLabel
                        Case 0
                            tickLabel = "N"
                        Case 90
                            tickLabel = "E"
                        Case 180
                            tickLabel = "S"
                        Case 270
                            tickLabel = "W"
                    End Select

                    ' Numeric labels are centred using 7 px per character, while single letters
                    ' use a fixed 10 px offset.
                    If tickLabel.Length > 1 Then
                        DrawString(tickLabel, i - vDir - (tickLabel.Length * 14 \ 2), 14)
                    Else
                        DrawString(tickLabel, i - vDir - 10, 14)
                    End If
                Else
                    g.DrawLine(whitepen, i - vDir, 0, i - vDir, 6)
                End If
            End If
        Next
        ' The Altimeter and RollAngle values are read as strings and implicitly converted to
        ' numbers for the blend.
        If drawbetweens And nextSynctime <= Main.MKGPX.trk.trkseg.trkpt.Length - 1 And nextSynctime > 0 Then
            Dim whole As String = Main.MKGPX.trk.trkseg.trkpt(settime).ext.Altimeter(0)
            Dim wholen As String = Main.MKGPX.trk.trkseg.trkpt(nextSynctime).ext.Altimeter(0)
            alti = whole + (wholen - whole) / (10 / tick)
            Dim v As Single = Main.MKGPX.trk.trkseg.trkpt(settime).ext.VerticalSpeed
            Dim vn As Single = Main.MKGPX.trk.trkseg.trkpt(nextSynctime).ext.VerticalSpeed
            dvert = v + (vn - v) / (10 / tick)
        Else
            alti = Main.MKGPX.trk.trkseg.trkpt(settime).ext.Altimeter(0)
            dvert = Main.MKGPX.trk.trkseg.trkpt(settime).ext.VerticalSpeed
        End If
        ' The sign is flipped because screen y grows downward, so a climb moves the pointer up.
        ' The label at the end shows −dvert, the original sign.
        dvert = -dvert
        ' pbcriteria is pixels per displayed unit. dvert*pbcriteria comes to raw*0.0662 in modes 0
        ' and 1, and raw*0.0328084*2.01 ≈ raw*0.0659 in mode 2. The pointer therefore lands in
        ' nearly the same place in every mode, and only its label changes.
        Select Case Main.UNIT
            Case 0 'Metric
                pbcriteria = 0.0662 ' cm / ps
            Case 1 'Metric / eV
                dvert = dvert / 100
                pbcriteria = 6.62
            Case 2 'Imperial
                dvert = dvert * 0.0328084
                pbcriteria = 2.01
        End Select
        ' In raw mode the altitude stays in altimeter counts.
        Select Case Main.UNIT
            Case 1 'Metric / eV
                alti = Round(alti * 5 / 100, 1)
            Case 2 'Imperial
                alti = Round(alti * 5 * 0.0328083, 1)
        End Select
        ' Altitude tape: 4.4 px per unit, with the current value at y=240. The scale runs from
        ' y=100 down to where zero would sit, 240+alti*4.4.
        g.DrawLine(whitepen, 562, 100, 562, CSng(240 + alti * 4.4))
        Dim ScaleL As New Pen(Color.White, 2)
        ' Dash lengths scale with the 2 px pen width, so {1,21} repeats every 44 px (10 units) and
        ' {1,10} every 22 px. Dashes start at the zero end, so they line up with the labels.
        ScaleL.DashPattern = New Single() {1, 21, 1, 21}
        For i = 563 To 567 Step 1
            g.DrawLine(ScaleL, i, CSng(240 + alti * 4.4), i, 100)
        Next
        ScaleL.DashPattern = New Single() {1, 10, 1, 10}
        For i = 563 To 565 Step 1
            g.DrawLine(ScaleL, i, CSng(240 + alti * 4.4), i, 100)
        Next
        ' A label is drawn wherever the distance to the zero point is a multiple of 44 px. With
        ' alti=25 the zero point is y=350, and 10, 20 and 30 land at 306, 262 and 218. If zero
        ' sits above y=110, no labels appear.
        For i = 110 To 240 + (alti * 4.4) Step 1
            If Round(CInt(240 + (alti * 4.4)) - i, 0) Mod 44 = 0 Then
                DrawString(CInt(240 + (alti * 4.4) - i) / 4.4, 568, i - 14)
            End If
        Next
        g.DrawRectangle(whitepen, 571, 226, 68, 24)
        Dim trect As New Rectangle(572, 227, 66, 22)
        g.FillRectangle(Brushes.Black, trect)
        ' Negative values get one fewer integer digit because the minus sign takes that space.
        If alti >= 0 Then
            DrawString(Format(alti, "0000.0"), 572, 225)
        Else
            DrawString(Format(alti, "000.0"), 572, 225)
        End If
        ' The chevron marks the current value at y=239 beside the tape.
        g.DrawLine(whitepen, 564, 239, 570, 231)
        g.DrawLine(whitepen, 564, 239, 570, 245)

        g.DrawLine(whitepen, 553, 239, 562, 239)
        ' The bar is drawn at 0.96 of the full length so the triangle below covers its end.
        g.DrawLine(whitepen, 553, 239, 553, CSng(239 + (dvert * pbcriteria * 0.96)))
        ' The Double y values convert implicitly to Integer. p4 repeats p1 to close the triangle.
        Dim p1 As New Point(552, (239 + (dvert * pbcriteria)) - 7)
        Dim p2 As New Point(563, (239 + (dvert * pbcriteria)))
        Dim p3 As New Point(552, (239 + (dvert * pbcriteria)) + 7)
        Dim p4 As New Point(552, (239 + (dvert * pbcriteria)) - 7)
        Dim pts() As Point = {p1, p2, p3, p4}
        g.FillPolygon(Brushes.White, pts)
        ' sFormat aligns the text right, so the label ends at x=550 just left of the pointer.
        DrawString(Format(Round(-dvert, 1), "0.0"), 550, 239 + (dvert * pbcriteria) - 13, sFormat)

        Dim speed As Double
        If drawbetweens And nextSynctime <= Main.MKGPX.trk.trkseg.trkpt.Length - 1 And nextSynctime > 0 Then
            Dim whole As Integer = Main.MKGPX.trk.trkseg.trkpt(settime).ext.GroundSpeed
            Dim wholen As Integer = Main.MKGPX.trk.trkseg.trkpt(nextSynctime).ext.GroundSpeed
            speed = whole + ((wholen - whole) / (10 / tick))
        Else
            speed = Main.MKGPX.trk.trkseg.trkpt(settime).ext.GroundSpeed
        End If
        ' In raw mode speed stays in cm/s, and the same 4.4 px-per-unit scheme applies.
        Select Case Main.UNIT
            Case 1 'Metric / eV
                speed = Round(speed * 3.6 / 100, 1)
            Case 2 'Imperial
                speed = Round(speed * 2.236936 / 100, 1)
        End Select
        ' The speed tape mirrors the altitude tape on the left, with labels right-aligned at x=70.
        g.DrawLine(whitepen, 74, 100, 74, CSng(240 + speed * 4.4))
        ScaleL.Dispose()
        ScaleL = New Pen(Color.White, 2)
        ScaleL.DashPattern = New Single() {1, 21, 1, 21}
        For i = 69 To 73 Step 1
            g.DrawLine(ScaleL, i, CSng(240 + speed * 4.4), i, 100)
        Next
        ScaleL.DashPattern = New Single() {1, 10, 1, 10}

        For i = 71 To 73 Step 1
            g.DrawLine(ScaleL, i, CSng(240 + speed * 4.4), i, 100)
        Next
        ScaleL.Dispose()
        For i = 115 To 240 + (speed * 4.4) Step 1
            If Round(CInt(240 + (speed * 4.4)) - i, 0) Mod 44 = 0 Then
                DrawString(CInt(240 + (speed * 4.4) - i) / 4.4, 70, i - 14, sFormat)
            End If
        Next
        g.DrawRectangle(whitepen, 5, 226, 60, 24)
        trect = New Rectangle(5, 227, 59, 22)
        g.FillRectangle(Brushes.Black, trect)
        DrawString(Format(speed, "000.0"), 7, 225)
        g.DrawLine(whitepen, 72, 239, 66, 231)
        g.DrawLine(whitepen, 72, 239, 66, 245)

        ' These lines draw the fixed aircraft symbol centred on (320,240), where the ladder
        ' bitmap's centre will land.
        g.DrawEllipse(whitepen, 220, 140, 200, 200)
        g.DrawLine(whitepen, 262, 240, 288, 240)
        g.DrawLine(whitepen, 288, 240, 304, 256)
        g.DrawLine(whitepen, 304, 256, 320, 240)
        g.DrawLine(whitepen, 320, 240, 336, 256)
        g.DrawLine(whitepen, 336, 256, 352, 240)
        g.DrawLine(whitepen, 352, 240, 376, 240)

        Dim roll As Single
        Dim nick As Double
        If drawbetweens And nextSynctime <= Main.MKGPX.trk.trkseg.trkpt.Length - 1 And nextSynctime > 0 Then
            Dim wholeR As String = Main.MKGPX.trk.trkseg.trkpt(settime).ext.RollAngle
            Dim wholeRn As String = Main.MKGPX.trk.trkseg.trkpt(nextSynctime).ext.RollAngle
            roll = wholeR + ((wholeRn - wholeR) / (10 / tick))
            Dim wholeN As String = Main.MKGPX.trk.trkseg.trkpt(settime).ext.NickAngle
            Dim wholeNn As String = Main.MKGPX.trk.trkseg.trkpt(nextSynctime).ext.NickAngle
            nick = wholeN + ((wholeNn - wholeN) / (10 / tick))
        Else
            roll = Main.MKGPX.trk.trkseg.trkpt(settime).ext.RollAngle
            nick = Main.MKGPX.trk.trkseg.trkpt(settime).ext.NickAngle
        End If

        ' The ladder uses 8 px per degree of nick, and rungs 10° apart sit 80 px apart. With
        ' nick=5, vPos=40, so the 0° rung is at y=160 and the 10° rung at y=80. j from −18 to 18
        ' covers −180..180°, but only rungs inside 11..389 of the 400 px bitmap are drawn.
        Dim vPos As Integer = CInt(nick * 8)
        Dim ladderPos = 0
        ' The 360x400 bitmap drawn at (140,40) puts its centre at (320,240), so the ladder rotates
        ' around the aircraft symbol.
        Dim bap As New Bitmap(360, 400)
        hp = Graphics.FromImage(bap)
        hp.InterpolationMode = InterpolationMode.NearestNeighbor
        hp.SmoothingMode = SmoothingMode.AntiAlias
        For j = -18 To 18 Step 1
            ladderPos = 200 - (j * 80) - vPos
            If ladderPos > 10 And ladderPos < 390 Then DrawLadder((j * 10), ladderPos)
        Next
        ' The ladder is rotated by the roll angle, then the temporary images and hp are released.
        ' After this, DrawLadder and DrawHL have no surface until the next frame.
        Dim rotated As Image = RotateImage(bap, roll)
        g.DrawImage(rotated, 140, 40, 360, 400)
        rotated.Dispose()
        bap.Dispose()
        hp.Dispose()

        ' A black box is drawn behind the coordinates, which are right-aligned to x=637.
        trect = New Rectangle(500, 386, 140, 46)
        g.FillRectangle(Brushes.Black, trect)
        ' Coordinates are drawn in green when NCFlag bit 5 is set.
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(5)) = Main.ErrorCodesBits(5) Then
            DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).lat, 637, 386, sFormat, True)
            DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).lon, 637, 406, sFormat, True)
        Else
            DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).lat, 637, 386, sFormat)
            DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).lon, 637, 406, sFormat)
        End If
        ' "000" means no error. Any other code is parsed as a number and used as an index into
        ' ErrorCodesNaviStrings.
        If Main.MKGPX.trk.trkseg.trkpt(settime).ext.ErrorCode <> "000" Then DrawStringErr(Main.ErrorCodesNaviStrings(CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.ErrorCode)), 10, 380)
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(3)) = Main.ErrorCodesBits(3) Then DrawStringErr(Main.NCFlagsStrings(3), 10, 404)
        ' This is the bottom row of mode icons, each about 64 px wide from x=1 to x=573. The ENG_
        ' variant of an icon is shown when its flag bit is set.
        Dim ypos As Integer = 432
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(1)) = Main.ErrorCodesBits(1) Then
            g.DrawImage(My.Resources.ENG_FLY, 1, ypos, 60, 48)
        Else
            g.DrawImage(My.Resources.FLY, 1, ypos, 60, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(1).Replace("0x", "&H")) And Main.ErrorCodesBits(0)) = Main.ErrorCodesBits(0) Then
            g.DrawImage(My.Resources.ENG_CAREFREE, 189, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.CAREFREE, 189, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(1).Replace("0x", "&H")) And Main.ErrorCodesBits(1)) = Main.ErrorCodesBits(1) Then
            g.DrawImage(My.Resources.ENG_ALTHOLD, 253, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.ALTHOLD, 253, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(5)) = Main.ErrorCodesBits(5) Then
            g.DrawImage(My.Resources.ENG_LOWBATT, 445, ypos, 64, 48)
            ' The low-battery bit also switches the voltage/current readout to red.
            DrawStringErr(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Voltage & " V / " & Main.MKGPX.trk.trkseg.trkpt(settime).ext.Current & " A", 31, 50)
        Else
            g.DrawImage(My.Resources.LOWBATT, 445, ypos, 64, 48)
            DrawString(Main.MKGPX.trk.trkseg.trkpt(settime).ext.Voltage & " V / " & Main.MKGPX.trk.trkseg.trkpt(settime).ext.Current & " A", 31, 50)
        End If
        g.DrawImage(My.Resources.WATT, 10, 64)
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(1).Replace("0x", "&H")) And Main.ErrorCodesBits(2)) = Main.ErrorCodesBits(2) Then
            g.DrawImage(My.Resources.ENG_FAILSAVE, 509, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.FAILSAVE, 509, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(4)) = Main.ErrorCodesBits(4) Then
            g.DrawImage(My.Resources.ENG_EMGLAND, 573, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.EMGLAND, 573, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(0)) = Main.ErrorCodesBits(0) Then
            g.DrawImage(My.Resources.ENG_FREEFLY, 61, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.FREEFLY, 61, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(6)) = Main.ErrorCodesBits(6) Then
            g.DrawImage(My.Resources.ENG_MANCTRL, 125, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.MANCTRL, 125, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(2)) = Main.ErrorCodesBits(2) Then
            g.DrawImage(My.Resources.ENG_RETHOME, 381, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.RETHOME, 381, ypos, 64, 48)
        End If
        If (CInt(Main.MKGPX.trk.trkseg.trkpt(settime).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(1)) = Main.ErrorCodesBits(1) Then
            g.DrawImage(My.Resources.ENG_POSHOLD, 317, ypos, 64, 48)
        Else
            g.DrawImage(My.Resources.POSHOLD, 317, ypos, 64, 48)
        End If
        ' After g is disposed, DrawString and DrawStringErr cannot be used until UpdateOSD runs
        ' again.
        g.Dispose()
        sFormat.Dispose()
        whitepen.Dispose()
    End Sub
    ''' <summary>
    ''' Draws a halo by stamping the text at the four diagonal one-pixel offsets in a darker colour,
    ''' then the text itself on top. The green flag swaps to the green pair of colours. When form is
    ''' Nothing the default layout applies, and when it is Far, x is the right edge.
    ''' </summary>
    Private Sub DrawString(ByVal text As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal form As StringFormat = Nothing, Optional ByVal green As Boolean = False)
        Dim halo As Brush
        Dim txt As Brush
        If Not green Then
            halo = Brushes.DimGray
            txt = Brushes.White
        Else
            halo = Brushes.DarkGreen
            txt = Brushes.PaleGreen
        End If
        g.DrawString(text, New Font("Tahoma", 16), halo, x - 1, y - 1, form)
        g.DrawString(text, New Font("Tahoma", 16), halo, x + 1, y + 1, form)
        g.DrawString(text, New Font("Tahoma", 16), halo, x - 1, y + 1, form)
        g.DrawString(text, New Font("Tahoma", 16), halo, x + 1, y - 1, form)
        g.DrawString(text, New Font("Tahoma", 16), txt, x, y, form)
    End Sub
    ''' <summary>
    ''' Uses the same four-offset halo as DrawString, fixed to red and without alignment control.
    ''' </summary>
    Private Sub DrawStringErr(ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        g.DrawString(text, New Font("Tahoma", 16), Brushes.DarkRed, x - 1, y - 1)
        g.DrawString(text, New Font("Tahoma", 16), Brushes.DarkRed, x + 1, y + 1)
        g.DrawString(text, New Font("Tahoma", 16), Brushes.DarkRed, x - 1, y + 1)
        g.DrawString(text, New Font("Tahoma", 16), Brushes.DarkRed, x + 1, y - 1)
        g.DrawString(text, New Font("Tahoma", 16), Brushes.Red, x, y)
    End Sub
    ''' <summary>
    ''' Uses the same halo technique as DrawString, but draws through hp onto the ladder bitmap.
    ''' </summary>
    Private Sub DrawHL(ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        hp.DrawString(text, New Font("Tahoma", 16), Brushes.DimGray, x - 1, y - 1)
        hp.DrawString(text, New Font("Tahoma", 16), Brushes.DimGray, x + 1, y + 1)
        hp.DrawString(text, New Font("Tahoma", 16), Brushes.DimGray, x - 1, y + 1)
        hp.DrawString(text, New Font("Tahoma", 16), Brushes.DimGray, x + 1, y - 1)
        hp.DrawString(text, New Font("Tahoma", 16), Brushes.White, x, y)
    End Sub
    ''' <summary>
    ''' Each rung leaves a gap from x=150 to x=210 for the degree label. Only 0 and 180 get the
    ''' full-width horizon line, while −180 is treated as an ordinary negative rung. End ticks point
    ''' down for positive angles and up for negative ones, and the label for negative angles moves 2
    ''' px left.
    ''' </summary>
    Private Sub DrawLadder(ByVal ldeg As Integer, ByVal y As Integer)
        Dim whitepen As New Pen(Color.White, 2)
        hp.DrawLine(whitepen, 88, y, 150, y)
        hp.DrawLine(whitepen, 210, y, 272, y)
        If ldeg = 0 Or ldeg = 180 Then
            hp.DrawLine(whitepen, 20, y, 340, y)
        ElseIf ldeg > 0 Then
            DrawHL(ldeg, 164, y - 14)
            hp.DrawLine(whitepen, 88, y, 88, y + 10)
            hp.DrawLine(whitepen, 272, y, 272, y + 10)
        ElseIf ldeg < 0 Then
            DrawHL(ldeg, 162, y - 14)
            hp.DrawLine(whitepen, 88, y, 88, y - 10)
            hp.DrawLine(whitepen, 272, y, 272, y - 10)
        End If
        whitepen.Dispose()
    End Sub
    ''' <summary>
    ''' Translating to the centre, rotating, and translating back makes the rotation turn around the
    ''' image centre. The output has the same size, so corners that turn outside it are clipped. The
    ''' angle is in degrees, and positive values turn clockwise on screen.
    ''' </summary>
    Public Shared Function RotateImage(ByVal img As Image, ByVal rotationAngle As Single) As Image
        Dim bmp As New Bitmap(img.Width, img.Height)
        Dim gf As Graphics = Graphics.FromImage(bmp)
        gf.TranslateTransform(bmp.Width / 2, bmp.Height / 2)
        gf.RotateTransform(rotationAngle)
        gf.TranslateTransform(-bmp.Width / 2, -bmp.Height / 2)
        gf.InterpolationMode = InterpolationMode.HighQualityBicubic
        gf.DrawImage(img, New Point(0, 0))
        gf.Dispose()
        Return bmp
    End Function
    ''' <summary>
    ''' Any focus this window receives is passed straight on to VirtualOSD.
    ''' </summary>
    Private Sub OSD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        VirtualOSD.Focus()
    End Sub
End Class
