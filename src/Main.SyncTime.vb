' Keeps the log viewer windows in step with one shared track point index, and handles the main
' form's start-up, clearing and log folder listing. Setting SyncTime stores the index and passes
' it to the OSD, grid, ten graph views, map, status flags graph and player, skipping the window
' that reported the change. Main_Load creates the graph views and value pickers before the config
' and any command-line log are loaded. ClearAllViews empties the shown log, and ShowTimesOfDir
' lists a folder's GPX files with start times read by GetFlightStart.
Imports System.Math, System.Threading, System.Runtime.InteropServices
Imports WMPLib, AxWMPLib
Imports System.IO, System.ComponentModel, System.Drawing, System.Drawing.Color, System.Drawing.Drawing2D, System.Drawing.Imaging, System.Text


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sender is untyped, so its Name, and for graph views its Index, are read late-bound. An
    ''' index outside the track is still stored, but no view is updated.
    ''' </summary>
    Public Property SyncTime(sender) As Long         'common property for time sync
        Get
            Return _synctime
        End Get
        Set(ByVal value As Long)
            _synctime = value
            ' timeIsSet stays true while the views are updated and is set back to False after
            ' them, including for an out-of-range index.
            timeIsSet = True
            ' With 500 track points, only indexes 0 to 499 update the views; 500 or -1 only store
            ' the value.
            If _synctime < MKGPX.trk.trkseg.trkpt.Length And _synctime >= 0 Then
                If sender.Name <> "OSD" And OSD.Visible And OSD.WindowState <> FormWindowState.Minimized Then OSD.UpdateOSD(_synctime, False, 0)
                If sender.Name <> "GridView" And sender.Name <> "Main" And GridView.Visible And GridView.WindowState <> FormWindowState.Minimized And GridView.gView.Columns.Count > 0 Then
                    ' The grid selects several rows, so the row of the last time is let go first.
                    GridView.gView.ClearSelection()
                    ' The current cell scrolls its row into view; under Mono the first displayed row
                    ' alone does not.
                    GridView.gView.CurrentCell = GridView.gView.Rows(_synctime).Cells(0)
                    GridView.gView.Rows(_synctime).Selected = True
                    GridView.gView.FirstDisplayedScrollingRowIndex = _synctime
                End If
                ' If a graph view is the sender, every other view is updated, visible or not. For
                ' example, sender index 3 updates views 0 to 2 and 4 to 9. For any other sender,
                ' only visible, non-minimized views are updated.
                For i = 0 To 9
                    If sender.Name <> "GraphView" And _graphView(i).Visible And _graphView(i).WindowState <> FormWindowState.Minimized Then _graphView(i).SyncTime()
                    If sender.Name = "GraphView" Then
                        If sender.Index <> i Then _graphView(i).SyncTime()
                    End If
                Next
                If Map.Visible And Map.WindowState <> FormWindowState.Minimized Then Map.UpdatePos()
                If GraphViewFlags.Visible And GraphViewFlags.WindowState <> FormWindowState.Minimized Then GraphViewFlags.SyncTime()
                ' The player is updated for every in-range index, whatever window sent it.
                Player.UpdatePlayer()
            End If
            timeIsSet = False
        End Set
    End Property

    Private Sub Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        isLoading = True
        ' Graph views 0 to 9 and their value pickers; picker 10 belongs to the status flags graph.
        For i As Integer = 0 To 9
            _graphView(i) = New GraphView
            _graphView(i).Index = i
        Next
        ' Eleven pickers against ten views; the extra one is index 10.
        For i As Integer = 0 To 10
            _graphValues(i) = New GraphValues
            _graphValues(i).Index = i
        Next
        ' Runs after both arrays are filled, so the view and picker objects exist by the time the
        ' config is read.
        LoadConfig(0, "")
        Map.LoadCustomIcon()
        isLoading = False
        ' A log named on the command line is opened at once and marked as external.
        If My.Application.CommandLineArgs.Count > 0 AndAlso IO.File.Exists(My.Application.CommandLineArgs(0)) Then
            LoadGPXFile(My.Application.CommandLineArgs(0))
            cmdline = My.Application.CommandLineArgs(0)
        End If
    End Sub

    'Speichern der Toolposition
    Private Sub Main_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move, Me.Resize
        ' A minimized or hidden window is not saved, so the last normal position and size are
        ' kept.
        If Me.Visible And Me.WindowState <> FormWindowState.Minimized Then
            MKToolPos = Me.Location
            MKToolSiz = Me.Size
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    'Alle Formulare und Daten löschen
    Public Sub ClearAllViews(Optional ByVal clearStatus As Boolean = True)
        txtStats.Clear()
        cmdline = ""
        CurrentGPXFile = ""
        If clearStatus Then
            tslblStatus.ForeColor = SystemColors.ControlText
            TimerResetStatusText.Enabled = True
        End If

        GridView.gView.Rows.Clear()
        GridView.tsbExportCSV.Enabled = False

        For i As Integer = 0 To 9
            If _graphView(i).Visible And _graphView(i).WindowState <> FormWindowState.Minimized Then _graphView(i).Clear()
        Next

        If Player.TimerPlayer.Enabled Then Player.btnStop_Click()
        Player.Text = "Player"
        ' Dropping the point list leaves SyncTime with no track until a new log is loaded.
        MKGPX.trk.trkseg.trkpt = Nothing

        Map.pbCourse.BackgroundImage = Nothing
        Map.pbCourse.Image = Nothing
        OSD.pbOSD.Image = Nothing
        Map.pbCopterPos.Visible = False

        Map.lastavglon = -1
        Map.lastavglat = -1

        GraphViewFlags.Clear()
    End Sub

    'Startzeiten der Logfiles ermitteln
    Private Sub ShowTimesOfDir(ByVal path As String)
        Dim diLogPath As New DirectoryInfo(FBDlog.SelectedPath & "\" & path & "\GPX")
        txtStats.Text = "Log directory: " & vbCrLf & FBDlog.SelectedPath & "\" & path & "\GPX\" & vbCrLf & vbCrLf & "Files:" & vbCrLf
        Dim fiGpxFile As FileInfo
        Dim sizeText As String
        ' Sizes use strict limits: 2,621,440 bytes shows as 2.5 MB, 1,536 as 1.5 KB, and exactly
        ' 1,024 as "1024 Bytes".
        For Each fiGpxFile In diLogPath.GetFiles("*.GPX")
            If fiGpxFile.Length > (1024 * 1024) Then
                sizeText = Round(fiGpxFile.Length / 1024 / 1024, 2) & " MB"
            Else
                If fiGpxFile.Length > 1024 Then
                    sizeText = Round(fiGpxFile.Length / 1024, 2) & " KB"
                Else
                    sizeText = fiGpxFile.Length & " Bytes"
                End If
            End If
            ' A DateTime compared with Nothing is tested against its default value, which
            ' GetFlightStart returns when it finds no time. A file with a time is read twice, once
            ' here and once for the text.
            If GetFlightStart(fiGpxFile.FullName) = Nothing Then
                txtStats.Text &= fiGpxFile.Name & " - No GPS Time found!  / " & sizeText & vbCrLf
            Else
                txtStats.Text &= fiGpxFile.Name & " - " & GetFlightStart(fiGpxFile.FullName) & " / " & sizeText & vbCrLf
            End If
        Next
        txtStats.Text &= vbCrLf & vbCrLf & "(Time values are converted from UTC to local time and representing the time when a logfile has been started)"
    End Sub

    'Startzeit ermitteln
    Private Function GetFlightStart(ByVal file As String) As DateTime
        Dim gfsTrack As FileStream = Nothing
        Try
            Dim gtTime As Date
            gfsTrack = New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim gtrTrack As New StreamReader(gfsTrack, System.Text.Encoding.UTF8)
            Dim zeile As String = ""
            Dim timeFound As Boolean = False
            ' At most 21 lines are scanned. The time line must begin with the tag, so an indented
            ' tag is not found. At the end of the stream the last line read is checked again.
            For l As Integer = 0 To 20
                If Not gtrTrack.EndOfStream Then zeile = gtrTrack.ReadLine()
                If zeile.StartsWith("<time>") = True Then
                    timeFound = True
                    Exit For
                End If
            Next
            If timeFound = False Then
                ' Nothing here becomes the default DateTime, which the caller reports as no GPS
                ' time.
                Return Nothing
            End If
            zeile = zeile.Replace("<time>", "").Replace("</time>", "")
            gtTime = CDate(zeile.Replace("<time>", "").Replace("</time>", ""))
            gtrTrack.Close()
            gfsTrack.Close()
            Return gtTime
        Catch ex As Exception
            ' Open, read and date-parse failures also give the default date instead of an error.
            Return Nothing
        Finally
            ' The early return and a time that does not read let go of the file too.
            If gfsTrack IsNot Nothing Then gfsTrack.Close()
        End Try
    End Function


End Class
