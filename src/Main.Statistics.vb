' Builds the text summary shown in txtStats for the flight log held in MKGPX, and flags the status
' bar when the file was rejected. It reads BadGPXFile, corruptGPXLoaded and ProblemAt, so these
' must describe the same file as MKGPX before it is called. A single pass over the track points
' collects the minimum, total and maximum of each value and counts flag hits. The totals are then
' divided into averages and printed in the units chosen by UNIT, followed by an errors and
' warnings section. It also writes the class members MaxSpeed and MaxBaroHeight, and any exception
' on the way replaces the whole text with the same message used for a rejected file.
Imports System.IO
Partial Public Class Main
    Inherits Form

#Region "Show GPX Data"

    ''' <summary>
    ''' Runs in two phases: gather every statistic over all track points, then append formatted
    ''' lines to txtStats; the error section is built last.
    ''' </summary>
    Private Sub ShowGPXData()
        ' A rejected file stops TimerResetStatusText, turns the status label red with the file
        ' path, clears the views and shows a fixed message followed by mkg; nothing else in the
        ' method runs.
        If BadGPXFile = True Then
            TimerResetStatusText.Enabled = False
            tslblStatus.ForeColor = Color.Red
            tslblStatus.Text = "(Bad GPX file) " & CurrentGPXFile

            ClearAllViews(False)

            txtStats.Text = "GPX file is not supported or corrupt!" & vbNewLine & vbNewLine & mkg
            Exit Sub
        End If
        ' The timer is stopped on the normal path too, before any output is built.
        TimerResetStatusText.Enabled = False

        ' Show GPX file stats
        Try

            ' Pre define stats
            txtStats.Clear()
            Dim _MaxHeight As Double = 0
            ' MaxSpeed and MaxBaroHeight are members of Main, not locals, so after this method
            ' they keep the maxima of the file just shown.
            MaxSpeed = 0

            ' Minimum trackers start at very large sentinels, so the first track point always
            ' replaces them; maximum trackers start at zero.
            Dim _MinHeight As Double = 1000000000000000000
            MaxBaroHeight = 0
            Dim _MinBaroHeight As Long = 999999999999999999
            MaxSpeed = 0
            Dim _MaxDistance As Double = 0
            ' Satellite and voltage trackers are strings, "255" and "99999" for the minimums, and
            ' rely on Visual Basic's implicit conversions when compared with and added to each
            ' point's values.
            Dim _MaxSats As String = "0"
            Dim _MinSats As String = "255"
            Dim _TotalSats As String = "0"
            Dim _MinVoltage As String = "99999"
            Dim _MaxVoltage As String = "0"
            Dim _MinCurrent As Single = 99999
            Dim _MaxCurrent As Single
            Dim _TotalCurrent As Single

            Dim TotalHeight As Double
            Dim TotalBaroHeight As Long
            Dim TotalVertSpeed As Long
            Dim _MaxVertSpeedLong As Long
            Dim TotalWattage As Double
            Dim FoundErrors As Boolean
            Dim NCFlagCount As Integer


            ' Motors    
            Dim _MinMotor As Double() = New Double(11) {}
            ' Twelve slots per motor statistic; the totals become per-motor averages after the
            ' loop.
            Dim _TotalMotor As Double() = New Double(11) {}
            Dim _MaxMotor As Double() = New Double(11) {}
            Dim _MinMotorTemp As Double() = New Double(11) {}
            Dim _TotalMotorTemp As Double() = New Double(11) {}
            Dim _MaxMotorTemp As Double() = New Double(11) {}
            Dim _MinMotorSetPoint As Double() = New Double(11) {}
            Dim _MaxMotorSetPoint As Double() = New Double(11) {}

            Dim _MinWattage As Double = 99999
            Dim _MaxWattage As Double
            Dim _MinVertSpeedLong As Long = 999999999999999999

            Dim i As Integer

            ' Slot n counts track points whose ErrorCode converts to n, so only codes 0 to 30 fit.
            Dim FCFlagErrorCount(30) As Integer
            ' Slots 0 and 1 count the two bits tested in FCFlags2(0), slot 2 the bit tested in
            ' FCFlags2(1).
            Dim SpecialFCFlagsCount(2) As Integer
            ' Only the motor minimums need a start value, 999; a motor whose readings never drop
            ' below 999 keeps 999 as its minimum.
            For j As Integer = 0 To 11
                _MinMotorTemp(j) = 999
                _MinMotor(j) = 999
            Next

            For i = 0 To MKGPX.trk.trkseg.trkpt.Length - 1

                If MKGPX.trk.trkseg.trkpt(i).ele > _MaxHeight Then _MaxHeight = MKGPX.trk.trkseg.trkpt(i).ele
                If MKGPX.trk.trkseg.trkpt(i).ele < _MinHeight Then _MinHeight = MKGPX.trk.trkseg.trkpt(i).ele
                TotalHeight += MKGPX.trk.trkseg.trkpt(i).ele

                ' Only the first Altimeter entry of each point feeds the barometric statistics.
                If MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0) > MaxBaroHeight Then MaxBaroHeight = MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
                If MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0) < _MinBaroHeight Then _MinBaroHeight = MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)
                TotalBaroHeight += MKGPX.trk.trkseg.trkpt(i).ext.Altimeter(0)

                If MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed > MaxSpeed Then MaxSpeed = MKGPX.trk.trkseg.trkpt(i).ext.GroundSpeed

                If MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed > _MaxVertSpeedLong Then _MaxVertSpeedLong = MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed
                If MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed < _MinVertSpeedLong Then _MinVertSpeedLong = MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed
                TotalVertSpeed += MKGPX.trk.trkseg.trkpt(i).ext.VerticalSpeed

                If MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance > _MaxDistance Then _MaxDistance = MKGPX.trk.trkseg.trkpt(i).ext.TargetDistance

                If MKGPX.trk.trkseg.trkpt(i).sat > _MaxSats Then _MaxSats = MKGPX.trk.trkseg.trkpt(i).sat
                If MKGPX.trk.trkseg.trkpt(i).sat < _MinSats Then _MinSats = MKGPX.trk.trkseg.trkpt(i).sat
                _TotalSats += MKGPX.trk.trkseg.trkpt(i).sat

                If MKGPX.trk.trkseg.trkpt(i).ext.Voltage < _MinVoltage Then _MinVoltage = MKGPX.trk.trkseg.trkpt(i).ext.Voltage
                If MKGPX.trk.trkseg.trkpt(i).ext.Voltage > _MaxVoltage Then _MaxVoltage = MKGPX.trk.trkseg.trkpt(i).ext.Voltage
                If MKGPX.trk.trkseg.trkpt(i).ext.Current < _MinCurrent Then _MinCurrent = MKGPX.trk.trkseg.trkpt(i).ext.Current
                If MKGPX.trk.trkseg.trkpt(i).ext.Current > _MaxCurrent Then _MaxCurrent = MKGPX.trk.trkseg.trkpt(i).ext.Current
                _TotalCurrent += MKGPX.trk.trkseg.trkpt(i).ext.Current
                ' Wattage is computed per point before being tracked, so its minimum and maximum
                ' are of voltage times current at the same moment, not of the separate extremes.
                Dim _CurrentWattage As Double = MKGPX.trk.trkseg.trkpt(i).ext.Voltage * MKGPX.trk.trkseg.trkpt(i).ext.Current
                If _MinWattage > _CurrentWattage Then _MinWattage = _CurrentWattage
                If _MaxWattage < _CurrentWattage Then _MaxWattage = _CurrentWattage
                TotalWattage += _CurrentWattage


                ' Get FC error flags
                If MKGPX.trk.trkseg.trkpt(i).ext.ErrorCode <> "000" And MKGPX.trk.trkseg.trkpt(i).ext.ErrorCode <> "" Then
                    ' The string code is converted implicitly to an index, so "007" counts in slot
                    ' 7; "000" and empty codes are skipped, and a code above 30 throws and ends in
                    ' the Catch branch.
                    FCFlagErrorCount(MKGPX.trk.trkseg.trkpt(i).ext.ErrorCode) += 1
                End If

                ' Points without MotorCurrent or BL_Temperature data add nothing, yet still count
                ' in the divisor used for the averages below.
                For j As Integer = 0 To 11
                    ' Motor Current
                    If Not MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent Is Nothing Then
                        If _MinMotor(j) > MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(j) Then _MinMotor(j) = MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(j)
                        If _MaxMotor(j) < MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(j) Then _MaxMotor(j) = MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(j)
                        _TotalMotor(j) += MKGPX.trk.trkseg.trkpt(i).ext.MotorCurrent(j)
                    End If

                    ' Temperature
                    If Not MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature Is Nothing Then
                        If _MinMotorTemp(j) > MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(j) Then _MinMotorTemp(j) = MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(j)
                        If _MaxMotorTemp(j) < MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(j) Then _MaxMotorTemp(j) = MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(j)
                        _TotalMotorTemp(j) += MKGPX.trk.trkseg.trkpt(i).ext.BL_Temperature(j)
                    End If
                Next


                ' Get special FC flags bew. Naza
                If BadGPXFile = False Then
                    If MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0) <> "" Then
                        ' The "0x" prefix is rewritten to the Visual Basic "&H" form so CInt
                        ' parses it as hex, so "0x30" becomes 48. A hit requires every bit of
                        ' ErrorCodesBits(4) to be set. Text that is not valid hex throws.
                        If (CInt(MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And ErrorCodesBits(4)) = ErrorCodesBits(4) Then
                            SpecialFCFlagsCount(0) += 1
                        End If
                        If (CInt(MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And ErrorCodesBits(5)) = ErrorCodesBits(5) Then
                            SpecialFCFlagsCount(1) += 1
                        End If
                        ' FCFlags2(1) is only examined when FCFlags2(0) is non-empty.
                        If (CInt(MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(1).Replace("0x", "&H")) And ErrorCodesBits(2)) = ErrorCodesBits(2) Then
                            SpecialFCFlagsCount(2) += 1
                        End If
                    End If

                    ' Check NC Flags
                    If MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.StartsWith("0x") = True Then
                        ' Here NCFlag carries the "0x" prefix, which is swapped for "&H" as above.
                        If (CInt(MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And ErrorCodesBits(3)) = ErrorCodesBits(3) Then
                            NCFlagCount += 1
                        End If
                    Else
                        ' An unprefixed NCFlag gets "&H" put in front, so "1a" becomes "&h1a",
                        ' which is 26.
                        If (CInt("&H" & MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.ToLower) And ErrorCodesBits(3)) = ErrorCodesBits(3) Then
                            NCFlagCount += 1
                        End If
                    End If

                End If

            Next i

            ' Integer division truncates the average: a total of 1005.4 W over 10 points gives
            ' CLng 1005, then 100. An empty track divides by zero here, which throws into the
            ' Catch branch.
            TotalWattage = CLng(TotalWattage) \ MKGPX.trk.trkseg.trkpt.Length
            For j As Integer = 0 To 11
                ' Motor averages divide by the total point count: 50 of 100 points carrying
                ' currents summing 5000 give 50, shown later as 5.0 A.
                _TotalMotor(j) = _TotalMotor(j) / MKGPX.trk.trkseg.trkpt.Length
                _TotalMotorTemp(j) = _TotalMotorTemp(j) / MKGPX.trk.trkseg.trkpt.Length
            Next

            txtStats.Text &= "MK Version:  " & MKGPX.metatata.desc & vbNewLine & vbNewLine
            If BadGPXFile = True Then
                FoundErrors = True
                txtStats.Text &= vbNewLine & "GPX file has no flight data!"
            Else

                ' Duration in seconds between the first and last timestamps; 10:00:00 to 10:12:34
                ' gives 754, printed by TimeSpan as 00:12:34.
                Dim FlightTime As Long = DateDiff(DateInterval.Second, MKGPX.trk.trkseg.trkpt(0).time, MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).time)

                txtStats.Text &= "Flight time: " & MKGPX.trk.trkseg.trkpt(0).time.ToLongTimeString & " - " & MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).time.ToLongTimeString & " (" & FlightTime & " secs, " & TimeSpan.FromSeconds(FlightTime).ToString & ")" & vbNewLine
                ' The second figure is the FlightTime value of the last point, which is
                ' independent of the timestamps above.
                txtStats.Text &= "             Total: " & MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).ext.FlightTime & " secs, " & TimeSpan.FromSeconds(MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).ext.FlightTime).ToString & vbNewLine

                ' Show stats
                Select Case UNIT
                    ' Unit 0 prints the values as logged: GPS elevation in metres, barometric
                    ' altitude in 5 cm steps, speeds in cm/s, distance in cm.
                    Case 0
                        txtStats.Text &= "Elevation(GPS)  : " & _MinHeight & "  " & Math.Round(TotalHeight / MKGPX.trk.trkseg.trkpt.Length, 2) & "  " & _MaxHeight & " m" & vbNewLine
                        txtStats.Text &= "Altitude(Barom.): " & _MinBaroHeight & "  " & Math.Round(CDbl(TotalBaroHeight) / CDbl(MKGPX.trk.trkseg.trkpt.Length), 2) & "  " & MaxBaroHeight & " (1=5cm)" & vbNewLine
                        txtStats.Text &= "Vertical speed:   " & _MinVertSpeedLong & "    " & Math.Round(CDbl(TotalVertSpeed) / CDbl(MKGPX.trk.trkseg.trkpt.Length), 2) & "  " & _MaxVertSpeedLong & " cm/s" & vbNewLine
                        txtStats.Text &= "Max speed:        " & MaxSpeed & " cm/s" & vbNewLine
                        txtStats.Text &= "Max target dist.: " & _MaxDistance & " cm" & vbNewLine & vbNewLine

                    Case 1
                        txtStats.Text &= "Elevation(GPS)  : " & _MinHeight & "  " & Math.Round(TotalHeight / MKGPX.trk.trkseg.trkpt.Length, 2) & "  " & _MaxHeight & " m" & vbNewLine
                        ' Steps times 5 give centimetres, and dividing by 100 gives metres, so 400
                        ' steps show as 20 m.
                        txtStats.Text &= "Altitude(Barom.): " & _MinBaroHeight * 5 / 100 & "  " & Math.Round(CDbl(TotalBaroHeight) / CDbl(MKGPX.trk.trkseg.trkpt.Length) * 5 / 100, 2) & "  " & MaxBaroHeight * 5 / 100 & " m" & vbNewLine
                        txtStats.Text &= "Vertical speed  : " & _MinVertSpeedLong / 100 & "  " & Math.Round(CDbl(TotalVertSpeed) / CDbl(MKGPX.trk.trkseg.trkpt.Length) / 100, 2) & "  " & _MaxVertSpeedLong / 100 & " m/s" & vbNewLine
                        ' Centimetres per second times 3.6 divided by 100 is km/h, so 1000 cm/s
                        ' shows as 36 km/h.
                        txtStats.Text &= "Max speed       : " & Math.Round(MaxSpeed * 3.6 / 100, 1) & " km/h" & vbNewLine
                        txtStats.Text &= "Max target dist.: " & _MaxDistance / 100 & " m" & vbNewLine & vbNewLine

                    ' Any UNIT value other than 0, 1 or 2 prints none of these altitude and speed
                    ' lines.
                    Case 2
                        txtStats.Text &= "Elevation(GPS)  : " & Math.Round(_MinHeight * 3.28083, 2) & "  " & Math.Round(TotalHeight / MKGPX.trk.trkseg.trkpt.Length * 3.28083, 2) & "  " & Math.Round(_MaxHeight * 3.28083, 2) & " ft" & vbNewLine
                        ' Steps times 5 give centimetres, and times 0.0328083 give feet, so 400
                        ' steps show as 65.62 ft.
                        txtStats.Text &= "Altitude(Barom.): " & Math.Round(_MinBaroHeight * 5 * 0.0328083, 2) & "  " & Math.Round((CDbl(TotalBaroHeight) / CDbl(MKGPX.trk.trkseg.trkpt.Length)) * 5 * 0.0328083, 2) & "  " & Math.Round(MaxBaroHeight * 5 * 0.0328083, 2) & " ft" & vbNewLine
                        txtStats.Text &= "Vertical speed  : " & Math.Round(_MinVertSpeedLong * 0.0328084, 2) & "  " & Math.Round((CDbl(TotalVertSpeed) / CDbl(MKGPX.trk.trkseg.trkpt.Length)) * 0.0328084, 2) & "  " & Math.Round(_MaxVertSpeedLong * 0.0328084, 2) & " ft/s" & vbNewLine
                        ' 1000 cm/s times 2.236936 divided by 100 shows as 22.4 mph.
                        txtStats.Text &= "Max speed       : " & Math.Round(MaxSpeed * 2.236936 / 100, 1) & " mph" & vbNewLine
                        ' Unlike the other imperial values this one is not rounded: 5000 cm shows
                        ' as 164.0415 ft.
                        txtStats.Text &= "Max target dist.: " & _MaxDistance * 0.0328083 & " ft" & vbNewLine & vbNewLine
                End Select

                txtStats.Text &= "Sats:        " & _MinSats & "  " & Math.Round(_TotalSats / MKGPX.trk.trkseg.trkpt.Length, 0) & "  " & _MaxSats & " (min/avg/max)" & vbNewLine & vbNewLine

                ' Show voltage and current stats
                txtStats.Text &= "Voltage:    min. " & _MinVoltage & ", max. " & _MaxVoltage & " V" & vbNewLine
                ' The average current is rounded to whole numbers, while minimum and maximum are
                ' printed unrounded.
                txtStats.Text &= "Current:    " & _MinCurrent & "  " & Math.Round(_TotalCurrent / MKGPX.trk.trkseg.trkpt.Length, 0) & "  " & _MaxCurrent & " A" & vbNewLine
                ' The middle figure is the truncated average from after the loop; only the minimum
                ' is rounded here.
                txtStats.Text &= "Wattage:    " & Math.Round(_MinWattage, 0) & "  " & TotalWattage & "  " & _MaxWattage & " W" & vbNewLine
                ' Capacity is taken from the last point only.
                txtStats.Text &= "Capacity:   " & MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).ext.Capacity & " mAh" & vbNewLine & vbNewLine
                'end Show voltage and current stats

                ' Show motor stats

                Dim _MotorInfo As String
                For j As Integer = 0 To 11
                    ' A motor whose summed current is zero comes out of the division above as
                    ' exactly 0, so such motors are left out of the list.
                    If _TotalMotor(j) = 0 Then
                        Continue For
                    End If
                    ' Averages were already divided per point after the loop, so only rounding to
                    ' whole degrees remains.
                    Dim _AvgMotorTemp As String = Math.Round(_TotalMotorTemp(j), 0)
                    ' Motor currents are divided by 10 for display, so a logged 125 shows as 12.5
                    ' A.
                    _MotorInfo = "Motor" & j + 1 & ": " & Format(_MinMotor(j) / 10, "0.0") & "  " & Format(Math.Round(_TotalMotor(j) / 10, 1), "0.0") & "  " & Format(_MaxMotor(j) / 10, "0.0") & " A"
                    Select Case UNIT
                        Case 0, 1
                            ' Space pads the current part to 30 characters so the temperature
                            ' columns line up; a 22-character prefix gets 8 spaces.
                            txtStats.Text &= _MotorInfo & Space(30 - _MotorInfo.Length) & "Temp: " & _MinMotorTemp(j) & "  " & _AvgMotorTemp & "  " & _MaxMotorTemp(j) & " °C" & vbNewLine
                        Case 2
                            ' Fahrenheit is 1.8 * C + 32, so 50 °C shows as 122 °F. The string
                            ' _AvgMotorTemp is converted implicitly for the multiplication.
                            txtStats.Text &= _MotorInfo & Space(30 - _MotorInfo.Length) & "Temp: " & Math.Round((1.8 * _MinMotorTemp(j)) + 32) & "  " & Math.Round((1.8 * _AvgMotorTemp) + 32) & "  " & Math.Round((1.8 * _MaxMotorTemp(j)) + 32) & " °F" & vbNewLine
                    End Select

                Next

                '''
                ' Flight error codes
                '''
                txtStats.Text &= vbNewLine

                ' Each check below prints the "Errors / warnings:" header only if no earlier check
                ' has set FoundErrors, so the header appears once, before the first finding.
                If corruptGPXLoaded Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    ' The printed count is the number of track points minus one.
                    txtStats.Text &= vbNewLine & "Corrupt GPX file end detected! (Loaded " & MKGPX.trk.trkseg.trkpt.Length - 1 & " tracks)" & vbNewLine
                    FoundErrors = True
                End If

                ' A non-empty first entry in ProblemAt is taken to mean problems exist; every
                ' entry is then listed with its GPS time.
                If ProblemAt(0) <> "" Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    txtStats.Text &= vbNewLine & "Corrupt data inbetween detected! (Loaded " & MKGPX.trk.trkseg.trkpt.Length - 1 & " tracks)"
                    For p As Integer = 0 To ProblemAt.Length - 1
                        txtStats.Text &= vbNewLine & "Problem #" & p + 1 & " found at GPS time: " & ProblemAt(p) & vbNewLine
                    Next
                    FoundErrors = True
                End If

                ' The I2C counter is read from the last track point only and compared as text with
                ' "000".
                If MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).ext.FC_I2C_ErrorCounter <> "000" Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    txtStats.Text &= vbNewLine & "I2C errors:  " & MKGPX.trk.trkseg.trkpt(MKGPX.trk.trkseg.trkpt.Length - 1).ext.FC_I2C_ErrorCounter
                    FoundErrors = True
                End If

                ' The loop variable i is reused here; the number shown in brackets is the error
                ' code, which also selects the text from ErrorCodesNaviStrings.
                For i = 0 To FCFlagErrorCount.Length - 1
                    If FCFlagErrorCount(i) > 0 Then
                        If Not FoundErrors Then
                            txtStats.Text &= "Errors / warnings:"
                        End If
                        txtStats.Text &= vbNewLine & "Error """ & ErrorCodesNaviStrings(i) & """ (" & i & ") occured " & FCFlagErrorCount(i) & " times!"
                        FoundErrors = True
                    End If
                Next

                ' The three special counters are labelled from FCFlagsStrings(4),
                ' FCFlagsStrings(5) and FCFlagsStrings2(2), matching the bits tested in the loop.
                If SpecialFCFlagsCount(0) > 0 Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    txtStats.Text &= vbNewLine & "FC-Flag """ & FCFlagsStrings(4) & """ (4) occured " & SpecialFCFlagsCount(0) & " times!"
                    FoundErrors = True
                End If

                If SpecialFCFlagsCount(1) > 0 Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    txtStats.Text &= vbNewLine & "FC-Flag """ & FCFlagsStrings(5) & """ (5) occured " & SpecialFCFlagsCount(1) & " times!"
                    FoundErrors = True
                End If

                If SpecialFCFlagsCount(2) > 0 Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    txtStats.Text &= vbNewLine & "FC-Flag """ & FCFlagsStrings2(2) & """ (2) occured " & SpecialFCFlagsCount(2) & " times!"
                    FoundErrors = True
                End If

                If NCFlagCount > 0 Then
                    If Not FoundErrors Then
                        txtStats.Text &= "Errors / warnings:"
                    End If
                    txtStats.Text &= vbNewLine & "NC-Flag """ & NCFlagsStrings(3) & """ (2) occured " & NCFlagCount & " times!"
                    FoundErrors = True
                End If
            End If

            ' Shown only when none of the checks above set FoundErrors.
            If Not FoundErrors Then
                txtStats.Text &= "No errors found ;)"
            End If

        Catch ex As Exception
            ' Text is assigned rather than appended, so any exception discards all partly built
            ' statistics and leaves only the message and mkg.
            ClearAllViews(True)
            txtStats.Text = "GPX file is not supported or corrupt!" & vbNewLine & vbNewLine & mkg
        End Try

    End Sub

#End Region

End Class
