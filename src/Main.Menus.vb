' Menu and toolbar handlers for the main window: they show, hide, minimize and restore the tool
' windows, switch the display unit and save the layout and selections to an ini file. A unit
' change goes through UpdateGPXData, which does nothing until track points are loaded and then
' redraws through UpdateViews; UpdateViews touches only the views that are visible and not
' minimized. When a drive is reported, InsertDetected parses its log folder into the shared
' LogFiles list, asks the user, copies with CopyDirectory and deletes the source folders only
' after the whole copy returned True. LogFiles is swapped for the drive's list during that check
' and the previous list is put back afterwards.
Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub tsbOSD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOSD.Click, OpenOSDToolStripMenuItem.Click
        VirtualOSD.Visible = True
        ' Setting TopMost to True and straight back to False brings the window to the front
        ' without keeping it above other windows; the same pair is used by the other open
        ' handlers.
        VirtualOSD.TopMost = True
        VirtualOSD.TopMost = False
        OSD.Visible = True
        OSD.TopMost = True
        OSD.TopMost = False
        ' The OSD is refreshed with the value from SyncTime only after it is visible.
        OSD.UpdateOSD(SyncTime(Me))
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        GridView.Visible = False
        VirtualOSD.Visible = False
        OSD.Visible = False
        OSDSync.Visible = False
        Player.Visible = False
        Map.Visible = False
        GraphViewFlags.Visible = False
        ' Only the ten graph views at indexes 0 to 9 are hidden here; the flags graph is its own
        ' window, hidden above.
        For i As Integer = 0 To 9
            _graphView(i).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Setting 0 writes MK_GPXTool.ini and any other value N writes MK_GPXTool_(N+1).ini.
    ''' Everything goes first to MK_GPXTool.save and replaces the ini only after all lines were
    ''' written, so a failure part way leaves the old ini untouched and the partial .save file is
    ''' deleted in the Catch.
    ''' </summary>
    Private Sub SaveConfig(ByVal Setting As Integer)
        Dim fs As FileStream = Nothing
        ' Example: Setting 2 gives the suffix "_3" and the file MK_GPXTool_3.ini.
        Dim sFileSuffix As String = "_" & (Setting + 1)
        If Setting = 0 Then sFileSuffix = ""
        Dim sw As StreamWriter = Nothing
        Try
            fs = New FileStream(Application.StartupPath & "\MK_GPXTool.save", FileMode.Create, FileAccess.Write)
            sw = New StreamWriter(fs)

            sw.WriteLine("LogsDirectory=" & FBDlog.SelectedPath)
            sw.Write("GridViewValues=")
            Dim config As String = ""
            For i As Integer = 0 To GridViewValues.lwSel.Items.Count - 1
                config = config & GridViewValues.lwSel.Items(i).Name & ","
            Next
            ' Drops the trailing comma; with no selected items the value after the equals sign
            ' stays empty.
            If config.Length > 0 Then config = config.Substring(0, config.Length - 1)
            sw.WriteLine(config)
            sw.WriteLine("MKToolWindowX/Y/W/H=" & MKToolPos.X & "," & MKToolPos.Y & "," & MKToolSiz.Width & "," & MKToolSiz.Height)
            ' In VB a Boolean True converts to -1, so Visible + 1 writes 0 for a visible window
            ' and 1 for a hidden one; every VIS and SMOOTH field in this file uses that same
            ' encoding.
            sw.WriteLine("MKGridWindowX/Y/W/H/VIS=" & MKGridPos.X & "," & MKGridPos.Y & "," & MKGridSiz.Width & "," & MKGridSiz.Height & "," & GridView.Visible + 1)
            sw.WriteLine("MKOSDWindowX/Y/W/H/VIS=" & MKOSDPos.X & "," & MKOSDPos.Y & "," & MKOSDSiz.Width & "," & MKOSDSiz.Height & "," & VirtualOSD.Visible + 1)
            sw.WriteLine("MKCourseWindowX/Y/W/H/VIS=" & MKCoursePos.X & "," & MKCoursePos.Y & "," & MKCourseSiz.Width & "," & MKCourseSiz.Height & "," & Map.Visible + 1)

            config = ""
            Dim settings As String() = MapSettings
            For i As Integer = 0 To MapSettings.Length - 1
                config = config & settings(i) & ","
            Next
            ' MapSettings must hold at least one entry; otherwise this Substring call raises and
            ' the Catch ends the save without touching the ini.
            sw.WriteLine("MKCourseSettings=" & config.Substring(0, config.Length - 1))

            sw.WriteLine("MKPlayerWindowX/Y/VIS=" & MKPlayerPos.X & "," & MKPlayerPos.Y & "," & Player.Visible + 1)
            Dim sValues As String
            For i As Integer = 0 To 9
                ' Graph windows are written with numbers 1 to 10 for indexes 0 to 9, each as a
                ' window line followed by its MKGraphValues line of item Names.
                sw.WriteLine("MKGraphWindow" & i + 1 & "X/Y/W/H/VIS/SMOOTH=" & MKGraphPos(i).X & "," & MKGraphPos(i).Y & "," & MKGraphSiz(i).Width & "," & MKGraphSiz(i).Height & "," & _graphView(i).Visible + 1 & "," & _graphValues(i).cbSmoothing.Checked + 1)
                sw.Write("MKGraphValues" & i + 1 & "=")
                sValues = ""
                If Not _graphValues(i) Is Nothing Then
                    If _graphValues(i).lwSel.Items.Count > 0 Then
                        For j As Integer = 0 To _graphValues(i).lwSel.Items.Count - 1
                            sValues = sValues & _graphValues(i).lwSel.Items(j).Name & ","
                        Next
                        sw.WriteLine(sValues.Substring(0, sValues.Length - 1))
                    Else
                        sw.WriteLine()
                    End If
                Else
                    ' When there is no values form the key is still ended with an empty value, so
                    ' every graph keeps its line.
                    sw.WriteLine(sValues)
                End If
            Next

            sValues = ""
            sw.Write("MKGraphNames=")
            For j As Integer = 0 To 9
                If Not _graphView(j) Is Nothing Then
                    ' Commas inside a graph name become "§§" so the comma-separated list still
                    ' splits into exactly ten fields; a missing graph view adds an empty field to
                    ' keep the positions.
                    sValues = sValues & _graphView(j).GVName.Replace(",", "§§") & ","
                Else
                    sValues = sValues & ","
                End If
            Next
            sw.WriteLine(sValues.Substring(0, sValues.Length - 1))

            ' Index 10 of MKGraphPos, MKGraphSiz and _graphValues belongs to the status flags
            ' graph, which is stored separately from the ten graph views.
            sw.WriteLine("MKGraphFlagsWindowX/Y/W/H/VIS=" & MKGraphPos(10).X & "," & MKGraphPos(10).Y & "," & MKGraphSiz(10).Width & "," & MKGraphSiz(10).Height & "," & GraphViewFlags.Visible + 1)
            sw.Write("MKGraphFlagsValues=")
            sValues = ""
            If Not _graphValues(10) Is Nothing Then
                If _graphValues(10).lwSel.Items.Count > 0 Then
                    For j As Integer = 0 To _graphValues(10).lwSel.Items.Count - 1
                        ' Flag selections are saved by item Text, while the graph selections above
                        ' are saved by item Name.
                        sValues = sValues & _graphValues(10).lwSel.Items(j).Text & ","
                    Next
                    sw.WriteLine(sValues.Substring(0, sValues.Length - 1))
                Else
                    sw.WriteLine()
                End If
            Else
                sw.WriteLine(sValues)
            End If
            sw.WriteLine("UNIT(0=RAW/1=METRIC/2=INCH)=" & UNIT)
            sw.WriteLine("BorderlesGraphs=" & BorderlessGraphViewsToolStripMenuItem.Checked)
            sw.WriteLine("AutoCopyLogs=" & AutoMoveNewLogsToolStripMenuItem.Checked)
            ' The writer and stream are closed before the rename, since the .save file cannot be
            ' renamed while it is still open.
            sw.Close()
            fs.Close()
            ' The old ini is removed first because Rename raises when the target name already
            ' exists.
            If IO.File.Exists(Application.StartupPath & "\MK_GPXTool" & sFileSuffix & ".ini") Then Kill(Application.StartupPath & "\MK_GPXTool" & sFileSuffix & ".ini")
            Rename(Application.StartupPath & "\MK_GPXTool.save", Application.StartupPath & "\MK_GPXTool" & sFileSuffix & ".ini")
        Catch ex As Exception
            If Not sw Is Nothing Then sw.Close()
            If Not fs Is Nothing Then fs.Close()
            MsgBox("Error writing configuration:" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            If IO.File.Exists(Application.StartupPath & "\MK_GPXTool.save") Then Kill(Application.StartupPath & "\MK_GPXTool.save")
        End Try
    End Sub

    Private Sub lblLogsStat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLogsStat.Click
        ' Nodes.Find with True searches the whole tree, and the first node whose key equals
        ' lastname becomes selected.
        If lastname <> "" Then TVLog.SelectedNode = TVLog.Nodes.Find(lastname, True)(0)
    End Sub

    Private Sub RAWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RAWToolStripMenuItem.Click
        RAWToolStripMenuItem.Checked = True
        METRICToolStripMenuItem.Checked = False
        INCHToolStripMenuItem.Checked = False
        ' UNIT 0 is raw values, 1 metric and 2 inch, matching the UNIT line written by SaveConfig;
        ' the three unit handlers clear the other two check marks by hand so only one stays
        ' checked, then redraw.
        UNIT = 0
        tsddbUnits.Text = "Units(RAW)"
        UpdateGPXData()
    End Sub

    Private Sub METRICToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles METRICToolStripMenuItem.Click
        METRICToolStripMenuItem.Checked = True
        RAWToolStripMenuItem.Checked = False
        INCHToolStripMenuItem.Checked = False
        UNIT = 1
        tsddbUnits.Text = "Units(METRIC)"
        UpdateGPXData()
    End Sub

    Private Sub INCHToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles INCHToolStripMenuItem.Click
        INCHToolStripMenuItem.Checked = True
        RAWToolStripMenuItem.Checked = False
        METRICToolStripMenuItem.Checked = False
        UNIT = 2
        tsddbUnits.Text = "Units(INCH)"
        UpdateGPXData()
    End Sub

    ''' <summary>
    ''' Item i of GraphViewsMst and of the Open New Graph View dropdown stand for graph view i, so
    ''' both menus need at least as many items as _graphView; bold marks the views that are open.
    ''' </summary>
    Public Sub UpdateOpenGraphsIndicator()
        For i As Integer = 0 To _graphView.Length - 1
            If _graphView(i).Visible Then
                GraphViewsMst.Items(i).Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
                OpenNewGraphViewToolStripMenuItem.DropDownItems(i).Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            Else
                GraphViewsMst.Items(i).Font = New Font("Tahoma", 8.25!, FontStyle.Regular)
                OpenNewGraphViewToolStripMenuItem.DropDownItems(i).Font = New Font("Tahoma", 8.25!, FontStyle.Regular)
            End If
        Next
    End Sub

    Private Sub tsbPlayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPlayer.Click
        Player.Visible = True
        Player.TopMost = True
        Player.TopMost = False
    End Sub

    Private Sub OpenPlayerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenPlayerToolStripMenuItem.Click
        Player.Visible = True
    End Sub

    Private Sub tsbOpenCourse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpenCourse.Click
        Map.Visible = True
        Map.TopMost = True
        Map.TopMost = False
        Map.UpdateMap()
    End Sub

    Private Sub ExitWithoutSavingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitWithoutSavingToolStripMenuItem.Click
        VirtualOSD.Timer1.Enabled = False
        ' Both timers are stopped before End, which ends the process at once without raising the
        ' forms' closing events, so SaveConfig is not called on this path.
        Player.TimerPlayer.Enabled = False
        End
    End Sub

    Private Sub ShowMapToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMapToolStripMenuItem.Click
        Map.Visible = True
        ' The map is drawn after it is made visible.
        Map.UpdateMap()
    End Sub

    Private Sub tsbStatusFlagsGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbStatusFlagsGraph.Click
        GraphViewFlags.Visible = True
        GraphViewFlags.TopMost = True
        GraphViewFlags.TopMost = False
    End Sub

    Private Sub OpenStatusFlagsGraphToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenStatusFlagsGraphToolStripMenuItem.Click
        GraphViewFlags.Visible = True
    End Sub

    Private Sub BorderlessGraphViewsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorderlessGraphViewsToolStripMenuItem.Click
        ' Reads the check state after the click and applies the border style to the ten graph
        ' views only; the flags graph keeps its border.
        If BorderlessGraphViewsToolStripMenuItem.Checked Then
            For i As Integer = 0 To 9
                _graphView(i).FormBorderStyle = FormBorderStyle.None
            Next
        Else
            For i As Integer = 0 To 9
                _graphView(i).FormBorderStyle = FormBorderStyle.Sizable
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows the loaded log's statistics again and redraws the open views, e.g. in a new unit.
    ''' </summary>
    Public Sub UpdateGPXData()
        ' Without loaded track points there is nothing to show or redraw, so a unit change before
        ' a log is loaded only changes UNIT.
        If MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        ShowGPXData()
        UpdateViews()
    End Sub

    Private Sub LoadGPXFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadGPXFileToolStripMenuItem.Click
        ' A cancelled dialog loads nothing.
        If OpenGPXFileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then LoadGPXFile(OpenGPXFileDialog.FileName)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox(My.Application.Info.Title & " " & My.Application.Info.Version.ToString & vbNewLine & vbNewLine & "Latest supported firmware: " & LatestFirmwareSupp, MsgBoxStyle.Information, "About")
    End Sub

    Private Sub ShowGridViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowGridViewToolStripMenuItem.Click, tsbOpenGridView.Click
        ' A hidden grid is not kept up to date, so it is filled when it is shown.
        If Not GridView.Visible Then
            GridView.Visible = True
            GridView.UpdateGrid()
        End If
        ' The front-bringing toggle runs whether or not the grid was already open.
        GridView.TopMost = True
        GridView.TopMost = False
    End Sub

    ''' <summary>
    ''' Both graph view menus: the item's Tag is the index of the graph view to open.
    ''' </summary>
    Private Sub OpenGraphView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemGW1.Click, ToolStripMenuItemGW2.Click, ToolStripMenuItemGW3.Click, ToolStripMenuItemGW4.Click, ToolStripMenuItemGW5.Click, ToolStripMenuItemGW6.Click, ToolStripMenuItemGW7.Click, ToolStripMenuItemGW8.Click, ToolStripMenuItemGW9.Click, ToolStripMenuItemGW10.Click, ToolStripMenuItem1.Click, ToolStripMenuItem2.Click, ToolStripMenuItem3.Click, ToolStripMenuItem4.Click, ToolStripMenuItem5.Click, ToolStripMenuItem6.Click, ToolStripMenuItem7.Click, ToolStripMenuItem8.Click, ToolStripMenuItem9.Click, ToolStripMenuItem10.Click
        ' The Tag of the clicked item must convert to an index 0 to 9; both menus share this
        ' handler through it.
        Dim i As Integer = CInt(sender.Tag)
        ' Saved bounds are applied only when the view is being opened and a saved width above 0
        ' exists, so an already open view stays where the user moved it.
        If Not _graphView(i).Visible And MKGraphSiz(i).Width > 0 Then
            _graphView(i).Bounds = New Rectangle(MKGraphPos(i), MKGraphSiz(i))
        End If
        _graphView(i).Visible = True
        _graphView(i).TopMost = True
        _graphView(i).TopMost = False
        ' The menus are refreshed so the newly opened view shows in bold.
        UpdateOpenGraphsIndicator()
    End Sub

    Private Sub tsbOpenGraphView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbOpenGraphView.Click
        ' The graph menu opens just below the toolbar button, at its left edge and bottom in
        ' ToolStrip1 coordinates.
        GraphViewsMst.Show(ToolStrip1, New Point(tsbOpenGraphView.Bounds.Left, tsbOpenGraphView.Bounds.Bottom))
    End Sub

    Private Sub UpdateViews()
        ' The status reset timer is kept off while all views redraw and is switched back on at the
        ' end.
        TimerResetStatusText.Enabled = False
        For i As Integer = 0 To 9
            ' Minimized or hidden graph views are skipped, as is the grid when hidden, and are
            ' filled only when shown again.
            If _graphView(i).Visible = True And _graphView(i).WindowState <> FormWindowState.Minimized Then
                _graphView(i).UpdateGraph(True, True, True)
            End If
        Next
        If GridView.Visible Then
            GridView.UpdateGrid()
            GridView.tsbExportCSV.Enabled = True
        End If
        ' Play-from-sync is enabled only when both sync values are non-zero and a file name is set
        ' in the OSD's dialog.
        If VirtualOSD.startSync <> 0 And VirtualOSD.endSync <> 0 And VirtualOSD.OpenFileDialog1.FileName <> "" Then
            VirtualOSD.tsbPlayFromSync.Enabled = True
        End If
        If Map.Visible And Map.WindowState <> FormWindowState.Minimized Then
            ' An open map is redrawn from scratch: pending work on pbCourse is cancelled, the
            ' progress flags are cleared and a blank bitmap the size of the box replaces the old
            ' drawing before UpdateMap.
            Map.pbCourse.CancelAsync()
            Map.isUpdatingMap = False
            Map.FullMapDrawn = False
            Map.pbCourse.BackgroundImage = Nothing
            Map.pbCourse.Image = New Bitmap(Map.pbCourse.Width, Map.pbCourse.Height)
            Map.UpdateMap()
        End If
        ' A minimized map is not redrawn; instead its last average longitude and latitude are set
        ' to -1.
        If Map.WindowState = FormWindowState.Minimized Then
            Map.lastavglon = -1
            Map.lastavglat = -1
        End If
        If GraphViewFlags.Visible And GraphViewFlags.WindowState <> FormWindowState.Minimized Then
            ' The flags graph is updated with only the first argument True, unlike the graph
            ' views, which pass True for all three.
            GraphViewFlags.UpdateGraph(True, False, False)
        End If
        TimerResetStatusText.Enabled = True
    End Sub

    Private Sub MinimizeAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeAllToolStripMenuItem.Click
        For i As Integer = 0 To 9
            If _graphView(i).Visible Then _graphView(i).WindowState = FormWindowState.Minimized
            ' DoEvents after each window lets the message queue handle that window's state change
            ' before the next one is changed.
            Application.DoEvents()
        Next
        If VirtualOSD.Visible Then VirtualOSD.WindowState = FormWindowState.Minimized
        Application.DoEvents()
        If GraphViewFlags.Visible Then GraphViewFlags.WindowState = FormWindowState.Minimized
        Application.DoEvents()
        If Map.Visible Then Map.WindowState = FormWindowState.Minimized
        Application.DoEvents()
        If Player.Visible Then Player.WindowState = FormWindowState.Minimized
        Application.DoEvents()
        If GridView.Visible Then GridView.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub RestoreAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreAllToolStripMenuItem.Click
        For i As Integer = 0 To 9
            ' Only visible windows are restored, in the same order and with the same DoEvents
            ' pauses as Minimize All.
            If _graphView(i).Visible Then _graphView(i).WindowState = FormWindowState.Normal
            Application.DoEvents()
        Next
        If VirtualOSD.Visible Then VirtualOSD.WindowState = FormWindowState.Normal
        Application.DoEvents()
        If GraphViewFlags.Visible Then GraphViewFlags.WindowState = FormWindowState.Normal
        Application.DoEvents()
        If Map.Visible Then Map.WindowState = FormWindowState.Normal
        Application.DoEvents()
        If Player.Visible Then Player.WindowState = FormWindowState.Normal
        Application.DoEvents()
        If GridView.Visible Then GridView.WindowState = FormWindowState.Normal
    End Sub

    Private Sub AutoMoveNewLogsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoMoveNewLogsToolStripMenuItem.Click
        ' The check mark is toggled here, and the SDDetect window is open exactly while the option
        ' is checked.
        If AutoMoveNewLogsToolStripMenuItem.Checked Then
            AutoMoveNewLogsToolStripMenuItem.Checked = False
            SDDetect.Close()
        Else
            AutoMoveNewLogsToolStripMenuItem.Checked = True
            SDDetect.Show()
        End If
    End Sub

    Public Sub InsertDetected(ByVal Drive As String)
        Application.DoEvents()
        If Directory.Exists(Drive & "log") Then
            'Look for new logs in inserted SD
            Dim Existing() As _LOGDIR = LogFiles
            ParseLogDir(Drive & "\log")
            ' If the drive's folder yields no logs the saved list is put back and nothing is
            ' asked.
            If LogFiles Is Nothing Then
                LogFiles = Existing
                Exit Sub
            End If
            Dim Moved As Boolean = False
            Dim tLogs As Integer
            ' tLogs starts at 0 and sums the file count of each directory; for example two
            ' directories with 3 and 5 files give "8 new log(s) in 2 dirs".
            For i As Integer = 0 To LogFiles.Length - 1
                tLogs = tLogs + LogFiles(i).logfile.Length
            Next
            'Asks user if he wants to move them
            AutoMoveLogs.lblText.Text = tLogs & " new log(s) in " & LogFiles.Length & " dirs found in drive " & Drive & vbNewLine & "Do you want me to move them to your Log-Directory?"
            If AutoMoveLogs.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                Application.DoEvents()
                UseWaitCursor = True
                TimerResetStatusText.Enabled = False
                tslblStatus.Text = "Moving logs"
                ' The bar is an activity indicator rather than a percentage: values step by one
                ' per entry and wrap from 100 back to 0.
                tsPb.Maximum = 100
                tsPb.Value = 0
                tsPb.Visible = True
                Application.DoEvents()
                'Copy them to specified Log-Directory
                Moved = CopyDirectory(Drive & "\log", FBDlog.SelectedPath)
                ' Source folders are deleted only when CopyDirectory reported that every file and
                ' subfolder was copied; each listed directory is removed with its contents.
                If Moved Then
                    tsPb.Maximum = 100
                    tsPb.Value = 0
                    'Delete them from detected Drive
                    For Each LogDir As _LOGDIR In LogFiles
                        Directory.Delete(Drive & "\log\" & LogDir.dir, True)
                        tsPb.Value += 1
                        If tsPb.Value > 99 Then tsPb.Value = 0
                    Next
                End If
                TimerResetStatusText.Enabled = True
                UseWaitCursor = False
            End If
            ' The original list is restored in every case; only after a successful move is the log
            ' directory parsed again and the tree rebuilt.
            LogFiles = Existing
            'Parse Log and show the tree again
            If Moved Then
                ParseLogDir(FBDlog.SelectedPath)
                UpdateTVLog()
            End If
        End If
    End Sub

    ' Recursively copies the files and subfolders.
    Public Function CopyDirectory(ByVal src As String, ByVal dst As String) As Boolean
        Try
            ' A trailing separator is added so file names can be appended directly, e.g. "D:\logs"
            ' becomes "D:\logs\". An empty dst makes Chars raise, which the Catch turns into
            ' False.
            If dst.Chars(dst.Length - 1) <> System.IO.Path.DirectorySeparatorChar Then
                dst += System.IO.Path.DirectorySeparatorChar
            End If

            If Not System.IO.Directory.Exists(dst) Then
                System.IO.Directory.CreateDirectory(dst)
            End If

            ' Entries hold both subfolders and files; subfolders recurse into a folder of the same
            ' name under dst.
            Dim FileSystemEntries() As String = System.IO.Directory.GetFileSystemEntries(src)
            ' The bar is reset on each call, including each recursive one.
            tsPb.Value = 0

            For Each Entry As String In FileSystemEntries
                Dim newdst As String
                If System.IO.Directory.Exists(Entry) Then
                    ' A subfolder that fails fails the whole copy, so nothing is deleted.
                    If Not CopyDirectory(Entry, dst + System.IO.Path.GetFileName(Entry)) Then Return False
                Else
                    ' On a name clash GetNextFileName supplies another name; without a clash
                    ' newdst is the full source path, and GetFileName below reduces it to the bare
                    ' file name.
                    If System.IO.File.Exists(dst + System.IO.Path.GetFileName(Entry)) Then
                        newdst = GetNextFileName(dst, System.IO.Path.GetFileName(Entry))
                    Else
                        newdst = Entry
                    End If

                    ' A clash with no free name found ends the whole copy with False through the
                    ' Catch.
                    If newdst = Nothing Then Throw New Exception("No new filename for existing file found!")

                    ' Copies into dst under the chosen file name, e.g. entry "E:\log\A\x.gpx" with
                    ' dst "D:\logs\A\" and no clash gives "D:\logs\A\x.gpx".
                    System.IO.File.Copy(Entry, dst + System.IO.Path.GetFileName(newdst), True)
                End If
                tsPb.Value += 1
                If tsPb.Value > 99 Then tsPb.Value = 0
            Next

            Return True
        Catch ex As Exception
            ' Any failure clears the wait cursor, shows the message and falls through to return
            ' False, so InsertDetected deletes nothing from the drive.
            UseWaitCursor = False
            MsgBox("Error trying to move logs:" & vbNewLine & ex.Message)
        End Try

        Return False
    End Function

End Class
