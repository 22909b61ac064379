' Saves and restores the tool's window layout and view options. LoadConfig reads a key=value file
' line by line and passes each value, split at commas, to the matching window, list or menu
' handler. SelectValues fills the list pairs, and ApplyWindowConfig sets window bounds and
' visibility. MapSettings turns the map window's menu checks and fields into a 17-slot string
' array and back. Settings are applied by calling the same click handlers the menus use, so their
' side effects run as they would on a user click, and closing the form saves the current setting
' through SaveConfig.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Configuration"
    Private Sub Main_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Writes the set chosen by CurrentSetting, so the state at closing is what LoadConfig
        ' finds next time for that setting.
        SaveConfig(CurrentSetting)
    End Sub

    ''' <summary>
    ''' Packs the map window's state into 17 text slots and restores it from them; the
    ''' MKCourseSettings line and the default array in LoadConfig use this same slot order.
    ''' </summary>
    Private Property MapSettings() As String()
        Get
            ' Every slot starts as "", so a menu group with no checked item stays empty and the
            ' setter then picks nothing for it.
            Dim settings(16) As String
            settings(0) = "" 'map overlay
            settings(1) = "" 'path detail
            settings(2) = "" 'path length
            settings(3) = "" 'map style
            settings(4) = "" 'zoom
            settings(5) = "" 'pathsize
            settings(6) = "" 'brightness
            settings(7) = "" 'swap
            settings(8) = "" 'invert
            settings(9) = ""
            settings(10) = ""
            settings(11) = ""
            settings(12) = ""
            settings(13) = ""
            settings(14) = ""
            settings(15) = ""
            settings(16) = ""

            With Map
                ' The first checked overlay item wins, and its integer is stored as text; for
                ' example, Hexa checked gives "3".
                If .QuadToolStripMenuItem.Checked Then settings(0) = 0 Else If .QuadXToolStripMenuItem.Checked Then settings(0) = 1 Else If .Y6ToolStripMenuItem.Checked Then settings(0) = 2 Else If .HexaToolStripMenuItem.Checked Then settings(0) = 3 Else If .OctoToolStripMenuItem.Checked Then settings(0) = 4 Else If .CustomToolStripMenuItem.Checked Then settings(0) = 5

                If .FullToolStripMenuItem.Checked Then
                    settings(1) = 0
                ElseIf .NoneToolStripMenuItem.Checked Then
                    settings(1) = 1
                ElseIf .PaintToolStripMenuItem.Checked Then
                    settings(1) = 2
                ElseIf .TrailToolStripMenuItem.Checked Then
                    settings(1) = 3
                End If

                ' This stores a list index rather than a length, so the setter only picks the same
                ' entry if the list holds the same items.
                settings(2) = .tscbTrailLength.SelectedIndex

                If .HybrideToolStripMenuItem.Checked Then
                    settings(3) = 0
                ElseIf .SatToolStripMenuItem.Checked Then
                    settings(3) = 1
                ElseIf .MapToolStripMenuItem.Checked Then
                    settings(3) = 2
                ElseIf .TerrainToolStripMenuItem.Checked Then
                    settings(3) = 3
                ElseIf .NoMapToolStripMenuItem.Checked Then
                    settings(3) = 4
                End If

                ' Numbers and flags are stored as text; the booleans become "True" or "False",
                ' which CBool reads back in the setter.
                settings(4) = CStr(Map.zoom)
                settings(5) = CStr(Map.maxPathSize)
                settings(6) = CStr(Map.Brightness)
                settings(7) = CStr(Map.swapAltSpeedSettings)
                settings(8) = CStr(Map.InvertBrightness)

                ' Each color is split into A, R, G and B slots, so every part stays a plain
                ' integer within one comma-separated line.
                settings(9) = CStr(Map.pathColor.A)
                settings(10) = CStr(Map.pathColor.R)
                settings(11) = CStr(Map.pathColor.G)
                settings(12) = CStr(Map.pathColor.B)

                settings(13) = CStr(Map.backColorNoMap.A)
                settings(14) = CStr(Map.backColorNoMap.R)
                settings(15) = CStr(Map.backColorNoMap.G)
                settings(16) = CStr(Map.backColorNoMap.B)
            End With
            Return settings
        End Get
        Set(ByVal value As String())
            With Map
                ' Slots 0, 1 and 3 are compared as text, so an empty slot (nothing was checked)
                ' picks nothing; slot 2 must hold numeric text. The click handlers are called with
                ' Nothing as the event args, so they must not read e.
                If value(0) = "0" Then
                    .QuadToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = "1" Then
                    .QuadXToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = "2" Then
                    .Y6ToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = "3" Then
                    .HexaToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = "4" Then
                    .OctoToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = "5" Then
                    .CustomToolStripMenuItem_Click(Me, Nothing)
                End If

                If value(1) = "0" Then
                    .FullToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(1) = "1" Then
                    .NoneToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(1) = "2" Then
                    .PaintToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(1) = "3" Then
                    .TrailToolStripMenuItem_Click(Me, Nothing)
                End If

                .tscbTrailLength.SelectedIndex = value(2)

                If value(3) = "0" Then
                    .HybrideToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = "1" Then
                    .SatToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = "2" Then
                    .MapToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = "3" Then
                    .TerrainToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = "4" Then
                    .NoMapToolStripMenuItem_Click(Me, Nothing)
                End If

                ' The zoom text is converted implicitly, both here and in the comparison below, so
                ' it must be numeric.
                Map.zoom = value(4)
                ' A zoom of 0 means automatic zoom, shown as "&Zoom(Auto)" as UpdateMap expects. Any
                ' other value n is shown as "Zoom(n)".
                If value(4) = 0 Then
                    Map.tsbZoom.Text = "&Zoom(Auto)"
                Else
                    Map.tsbZoom.Text = "Zoom(" & value(4) & ")"
                End If

                ' Slots 5 to 12 must be present and convertible; otherwise the conversion or index
                ' fails, and LoadConfig's Catch reports it for a file line.
                Map.maxPathSize = CInt(value(5))
                Map.Brightness = CBool(value(6))
                Map.swapAltSpeedSettings = CBool(value(7))
                Map.InvertBrightness = CBool(value(8))
                Map.pathColor = Color.FromArgb(CInt(value(9)), CInt(value(10)), CInt(value(11)), CInt(value(12)))

                ' An array with only slots 0 to 12 has no background color, so the current no-map
                ' background stays unchanged.
                If value.Length > 13 Then
                    Map.backColorNoMap = Color.FromArgb(CInt(value(13)), CInt(value(14)), CInt(value(15)), CInt(value(16)))
                End If
            End With
        End Set
    End Property

    ''' <summary>
    ''' Reads what SaveConfig writes for Setting, or File when it is not "", and applies it. Without
    ''' such a file every grid value, the default graph values and a visible map path are used.
    ''' </summary>
    Private Sub LoadConfig(ByVal Setting As Integer, ByVal File As String)
        ' Setting 0 uses MK_GPXTool.ini, and setting n uses MK_GPXTool_<n+1>.ini; for example,
        ' setting 1 reads MK_GPXTool_2.ini in the program's folder.
        Dim sFileSuffix As String = "_" & (Setting + 1)
        If Setting = 0 Then sFileSuffix = ""
        If File = "" Then File = Application.StartupPath & "\MK_GPXTool" & sFileSuffix & ".ini"
        ' A missing file resets everything to defaults and returns early, so
        ' UpdateOpenGraphsIndicator at the end does not run on this path.
        If Not IO.File.Exists(File) Then
            GridViewValues.lwAvail.Items.Clear()
            GridViewValues.lwSel.Items.Clear()
            GridViewValues.InitValues()
            ' Indices 0 to 10 cover the graph value dialogs, with the flags dialog at index 10.
            For i As Integer = 0 To 10
                _graphValues(i).btnDefault_Click(Me, Nothing)
            Next
            ' Uses the MapSettings slot order: first overlay, Full path, trail index 4, Hybride
            ' style, zoom 0 (auto), path size 0, flags off, opaque red path and opaque white
            ' background.
            MapSettings = {"0", "0", "4", "0", "0", "0", "False", "False", "False", "255", "255", "0", "0", "255", "255", "255", "255"}
            Exit Sub
        End If
        ' A single Try covers the whole file, so the first failing line ends the reading, the
        ' lines after it are skipped, and the error is shown.
        Try
            For Each line As String In IO.File.ReadAllLines(File)
                ' The UNIT key holds "=" itself, so its value starts after the last one.
                Dim split As Integer = If(line.StartsWith("UNIT("), line.LastIndexOf("="), line.IndexOf("="))
                ' Lines without "=" are skipped.
                If split < 0 Then Continue For
                Dim key As String = line.Substring(0, split)
                Dim value As String = line.Substring(split + 1)
                ' Most keys carry comma-separated fields; LogsDirectory uses the unsplit value, so
                ' a path containing commas stays whole.
                Dim v() As String = value.Split(",")
                Select Case key
                    Case "LogsDirectory"
                        FBDlog.SelectedPath = value
                        ' The folder is kept for the dialog even when it no longer exists, but
                        ' only an existing folder is parsed.
                        If value <> "" And IO.Directory.Exists(value) Then
                            ParseLogDir(value)
                            UpdateTVLog()
                        End If
                    Case "GridViewValues"
                        SelectValues(GridViewValues.lwSel, GridViewValues.lwAvail, DataValueNames, v, True)
                    Case "MKToolWindowX/Y/W/H"
                        MKToolPos = New Point(v(0), v(1))
                        MKToolSiz = New Size(v(2), v(3))
                        ' A width of 0 keeps the current bounds, while the position and size are
                        ' still stored.
                        If MKToolSiz.Width > 0 Then Me.Bounds = New Rectangle(MKToolPos, MKToolSiz)
                    Case "MKGridWindowX/Y/W/H/VIS"
                        MKGridPos = New Point(v(0), v(1))
                        MKGridSiz = New Size(v(2), v(3))
                        ApplyWindowConfig(GridView, v)
                    Case "MKOSDWindowX/Y/W/H/VIS"
                        MKOSDPos = New Point(v(0), v(1))
                        MKOSDSiz = New Size(v(2), v(3))
                        ApplyWindowConfig(VirtualOSD, v)
                    Case "MKCourseWindowX/Y/W/H/VIS"
                        MKCoursePos = New Point(v(0), v(1))
                        MKCourseSiz = New Size(v(2), v(3))
                        ApplyWindowConfig(Map, v)
                    Case "MKCourseSettings"
                        MapSettings = v
                    Case "MKPlayerWindowX/Y/VIS"
                        MKPlayerPos = New Point(v(0), v(1))
                        Player.Location = New Point(v(0), v(1))
                        ' This line has no width or height, so field 2 is the visibility flag; 0
                        ' means shown.
                        Player.Visible = (v(2) = 0)
                    Case "MKGraphFlagsWindowX/Y/W/H/VIS"
                        MKGraphPos(10) = New Point(v(0), v(1))
                        MKGraphSiz(10) = New Size(v(2), v(3))
                        ApplyWindowConfig(GraphViewFlags, v)
                    Case "MKGraphFlagsValues"
                        SelectValues(_graphValues(10).lwSel, _graphValues(10).lwAvail, GraphFlagsNames, v, False)
                    Case "MKGraphNames"
                        ' "§§" stands for a comma inside a name.
                        For i As Integer = 0 To Math.Min(v.Length, 10) - 1
                            _graphValues(i).txtGraphName.Text = v(i).Replace("§§", ",")
                            _graphValues(i).OK_Button_Click()
                        Next
                    Case "UNIT(0=RAW/1=METRIC/2=INCH)"
                        ' The value is compared as a number; any value other than 0, 1 or 2 leaves
                        ' the unit as it is.
                        If value = 0 Then RAWToolStripMenuItem_Click(Me, Nothing)
                        If value = 1 Then METRICToolStripMenuItem_Click(Me, Nothing)
                        If value = 2 Then INCHToolStripMenuItem_Click(Me, Nothing)
                    Case "BorderlesGraphs"
                        ' The check is set first, so the click handler runs with the saved state
                        ' already in place.
                        BorderlessGraphViewsToolStripMenuItem.Checked = CBool(value)
                        BorderlessGraphViewsToolStripMenuItem_Click(Me, Nothing)
                    Case "AutoCopyLogs"
                        ' The handler runs only when the saved value differs from the current
                        ' check, so an equal value causes no call.
                        If CBool(value) <> AutoMoveNewLogsToolStripMenuItem.Checked Then AutoMoveNewLogsToolStripMenuItem_Click(Me, Nothing)
                    Case Else
                        ' MKGraphWindow<n>X/Y/W/H/VIS/SMOOTH and MKGraphValues<n>, n = 1 to 10
                        If key.StartsWith("MKGraphWindow") Then
                            ' The number sits between the 13-character prefix and "X/":
                            ' "MKGraphWindow3X/..." gives "3", so i = 2, and
                            ' "MKGraphWindow10X/..." gives i = 9.
                            Dim i As Integer = CInt(key.Substring(13, key.IndexOf("X/") - 13)) - 1
                            MKGraphPos(i) = New Point(v(0), v(1))
                            MKGraphSiz(i) = New Size(v(2), v(3))
                            ' Field 5 is the smoothing flag, and 0 checks the box;
                            ' ApplyWindowConfig reads only fields 0 to 4.
                            _graphValues(i).cbSmoothing.Checked = (v(5) = 0)
                            ApplyWindowConfig(_graphView(i), v)
                        ElseIf key.StartsWith("MKGraphValues") Then
                            ' The text after the 13-character prefix is the one-based graph
                            ' number; for example, MKGraphValues4 fills index 3.
                            Dim i As Integer = CInt(key.Substring(13)) - 1
                            SelectValues(_graphValues(i).lwSel, _graphValues(i).lwAvail, GraphValuesNames, v, True)
                        End If
                End Select
            Next
        Catch ex As Exception
            MsgBox("Error reading configuration:" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Runs after any file that was read, including one that stopped on an error.
        UpdateOpenGraphsIndicator()
    End Sub

    ''' <summary>
    ''' Puts the saved items into sel and the rest of names into avail. Items are keyed by their
    ''' index into names (byIndex) or, for the flags, by the name itself.
    ''' </summary>
    Private Sub SelectValues(ByVal sel As ListView, ByVal avail As ListView, ByVal names() As String, ByVal saved() As String, ByVal byIndex As Boolean)
        ' Both lists are emptied first, so a later call with a new saved list rebuilds them
        ' instead of adding to them.
        sel.Items.Clear()
        avail.Items.Clear()
        For i As Integer = 0 To names.Length - 1
            Dim key As String = If(byIndex, i.ToString, names(i))
            ' The image index is the name's index for indexed lists and 0 for the flags.
            If Array.IndexOf(saved, key) < 0 Then avail.Items.Add(key, names(i), If(byIndex, i, 0))
        Next
        ' sel keeps the saved order; for example, names A, B, C with saved "2","0" give sel C, A
        ' and avail B.
        For Each key As String In saved
            ' Empty entries, such as those from a trailing comma or an empty value, are skipped.
            If key = "" Then Continue For
            Dim i As Integer = If(byIndex, CInt(key), Array.IndexOf(names, key))
            sel.Items.Add(key, If(byIndex, names(i), key), If(byIndex, i, 0))
        Next
    End Sub

    ''' <summary>
    ''' Position, size and visibility from a X/Y/W/H/VIS line; VIS 0 means shown.
    ''' </summary>
    Private Sub ApplyWindowConfig(ByVal frm As Form, ByVal v() As String)
        ' A width or height of 0 or less keeps the current bounds; the text fields are compared
        ' and converted implicitly.
        If v(2) > 0 And v(3) > 0 Then frm.Bounds = New Rectangle(v(0), v(1), v(2), v(3))
        frm.Visible = (v(4) = 0)
    End Sub
#End Region
End Class
