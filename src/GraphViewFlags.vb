''' <summary>
''' Draws a flight log's status flags as a grid with one row per selected flag name and one
''' fixed-width cell per track point. A cell is filled when that flag's bit is set in the point's
''' hex flag string, and outlined otherwise. UpdateGraph draws three bitmaps from Main.MKGPX and the
''' selection in Main._graphValues, over the point range chosen in GridView: row labels in pbV,
''' point numbers in pbT, and the cells in pbGraph. The cell width Tx is shared by drawing, hit
''' testing and scrolling; drags change it, clicks turn an x position into a point index for
''' Main.SyncTime, and SyncTime turns that index back into a scroll position. The 10 px row pitch is
''' also assumed by GetErrorFlagPos and CheckErrorFlag, which map a mouse y to a row for the error
''' tooltip and for scrolling GridView.
''' </summary>
Public Class GraphViewFlags
    ''' <summary>
    ''' Slot of this window in Main's per-window arrays (MKGraphPos, MKGraphSiz, _graphValues).
    ''' </summary>
    Public Index As Integer = 10
    Dim zoomV As Double
    Dim zoomT As Double
    Dim Vy As Double
    ''' <summary>
    ''' Width in pixels of one track point's cell; reset to 7 and kept between 2 and 20 by mouse
    ''' drags.
    ''' </summary>
    Dim Tx As Double = 7
    Dim vZoomLast As Integer
    Dim tZoomLast As Integer
    ''' <summary>
    ''' Mouse position at the previous drag step, compared with the current one to decide whether to
    ''' narrow or widen the cells.
    ''' </summary>
    Dim xyMoveLast As Point
    Dim highvalue As Double = 0
    Dim lowvalue As Double = 1000000000000000000
    Dim orighighvalue As Double = 0
    Dim origlowvalue As Double = 1000000000000000000
    ''' <summary>
    ''' First and last track point index drawn; pixel x 0 in pbGraph is the left edge of point
    ''' firstSeg.
    ''' </summary>
    Dim firstSeg As Long
    Dim lastSeg As Long
    ''' <summary>
    ''' Set on mouse enter while focused and cleared by the next move over pbGraph, so only the
    ''' first move after entering can show the tool strip.
    ''' </summary>
    Dim MouseEntered As Boolean = False
    ''' <summary>
    ''' Top pixel of the "ErrorCode" row in pbGraph, valid only while ErrorFlag is True; both are
    ''' set by GetErrorFlagPos.
    ''' </summary>
    Dim ErrorFlagYMin As Integer
    Dim ErrorFlag As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' Attached here because pbGraph_MouseDown has no Handles clause.
        AddHandler pbGraph.MouseDown, AddressOf pbGraph_MouseDown
    End Sub

    Private Sub GraphViewFlags_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        'Don't close window, just hide it
        e.Cancel = True
        ' Hiding keeps the instance alive, so a later Show raises VisibleChanged and redraws from
        ' current data.
        Me.Visible = False
    End Sub
    Private Sub GraphViewFlags_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        ' A minimized window's location and size are not stored, so Main keeps the last normal
        ' placement.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        'Update position data
        Main.MKGraphPos(Index) = Me.Location
        Main.MKGraphSiz(Index) = Me.Size
    End Sub

    Private Sub GraphViewFlags_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'Update position data
        If Me.Visible = True And Me.WindowState <> FormWindowState.Minimized Then
            'Update position data
            Main.MKGraphPos(Index) = Me.Location
            Main.MKGraphSiz(Index) = Me.Size

            ' The extra 17 px keeps pbT above the horizontal scroll bar so the point numbers stay
            ' visible.
            If Panel1.HorizontalScroll.Visible Then
                pbT.Top = Panel1.Height - pbT.Height - 17
                ' One scroll step then equals one point cell.
                Panel1.HorizontalScroll.SmallChange = Tx
                Panel1.HorizontalScroll.LargeChange = Tx
            Else
                pbT.Top = Panel1.Height - pbT.Height
            End If
            Panel2.Top = pbT.Top + 2
            ' Puts pbV back in line with the vertically scrolled graph rows.
            If pbV.Top <> Panel1.Top Then
                pbV.Top = Panel1.Top - Panel1.VerticalScroll.Value
            End If
        End If
    End Sub
    Private Sub GraphViewFlags_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Gives the graph a starting width before the first draw; UpdateGraph sets the real width
        ' from the point count.
        pbGraph.Width = Me.Width - 123
        ' While Main is still loading there is no data to draw, so only the width is set.
        If Main.isLoading = True Then
            Exit Sub
        End If

        UpdateGraph(True, True)
        SyncTime()
    End Sub
    Private Sub tsbSelectValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectValues.Click
        ' Centers the value selection window over this one, 30 px below its top edge, and shows it
        ' owned by this form.
        Main._graphValues(Index).Left = Me.Left + Me.Width / 2 - Main._graphValues(Index).Width / 2
        Main._graphValues(Index).Top = Me.Top + 30
        If Not Main._graphValues(Index).Visible Then
            Main._graphValues(Index).Show(Me)
        End If
    End Sub
    Private Sub tsbFitX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Redraws with the cell width reset to 7, then scrolls to the current selection.
        UpdateGraph(False, True, True)
        SyncTime()
    End Sub
    ''' <summary>
    ''' Only reset is used: True restores Tx to 7, False keeps the width set by dragging. Exits
    ''' without drawing when there are no track points or no selected values, and clears the images
    ''' on a bad file.
    ''' </summary>
    Public Sub UpdateGraph(ByVal getNewLowHigh As Boolean, ByVal reset As Boolean, Optional ByVal fit As Boolean = False)
        'Feed GraphView1 with values
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            Exit Sub
        End If
        'If no values selected, then exit sub
        If Main._graphValues(10).lwSel.Items.Count = 0 Then
            Exit Sub
        End If

        'Check selection and limit drawing to the first and last selected segment.
        If GridView.firstselected <> 0 Or GridView.lastselected <> 0 Then
            firstSeg = GridView.firstselected
            lastSeg = GridView.lastselected
        Else
            firstSeg = 0
            lastSeg = Main.MKGPX.trk.trkseg.trkpt.Length - 1
        End If
        If Main.BadGPXFile = True Or Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            pbGraph.Image = Nothing
            pbV.Image = Nothing
            pbT.Image = Nothing
            Exit Sub
        End If
        'Set default variables and modes
        If reset = True Then
            Tx = 7
        End If

        Dim sf As New Drawing.StringFormat()
        sf.Alignment = StringAlignment.Far

        ' Each label row is 10 px high, plus 10 px spare; pbGraph is 2 px taller.
        pbV.Height = (Main._graphValues(10).lwSel.Items.Count) * 10 + 10
        pbGraph.Height = pbV.Height + 2
        ' One Tx-wide cell per point: with firstSeg 0, lastSeg 99 and Tx 7 the graph is 100 * 7 =
        ' 700 px wide.
        pbGraph.Width = (lastSeg + 1) * Tx - (Tx * firstSeg)
        'Create bitmaps for G
        If pbV.Image IsNot Nothing Then pbV.Image.Dispose()
        pbV.Image = New Bitmap(pbV.Width, pbV.Height)
        Dim gpbV As Graphics = Graphics.FromImage(pbV.Image)

        'Create bitmaps for time of pbT
        pbT.Width = pbGraph.Width

        If Panel1.HorizontalScroll.Visible Then
            pbT.Top = Panel1.Height - pbT.Height - 17
            Panel1.HorizontalScroll.SmallChange = Tx
            Panel1.HorizontalScroll.LargeChange = Tx
        Else
            pbT.Top = Panel1.Height - pbT.Height
        End If
        Panel2.Top = pbT.Top + 2
        If pbT.Image IsNot Nothing Then pbT.Image.Dispose()
        pbT.Image = New Bitmap(pbT.Width, pbT.Height)

        Dim gpbT As Graphics = Graphics.FromImage(pbT.Image)
        ' Point numbers every 30 points, 1-based and placed from the first drawn point. With i = 120
        ' (3 digits) the label is shifted 3 * 5 + 3 = 18 px left.
        For i = firstSeg + 30 To lastSeg Step 30
            '                   i.ToString.Length * 5, gives the next change for the number of digits to avoid overlapping numbers
            gpbT.DrawString(i + 1, New Drawing.Font("Tahoma", 7), Brushes.Magenta, (i - firstSeg) * Tx - i.ToString.Length * 5 - 3, 0)
        Next
        'General bottom lines
        Dim x As Integer
        ' The first and last drawn point numbers mark both ends; the last one is right-aligned at
        ' the edge through sf.
        gpbT.DrawString((firstSeg + 1), New Drawing.Font("Tahoma", 7), Brushes.Magenta, 0, 0)
        x = pbT.Width - 1
        gpbT.DrawString((lastSeg + 1), New Drawing.Font("Tahoma", 7), Brushes.Magenta, x, 0, sf)

        Dim rect As Rectangle
        Dim Flag As Boolean = False
        Dim B As Drawing.Brush = Nothing
        ' Labels are right-aligned against pbV's right edge, starting 3 px above the top so that
        ' each sits level with its cell row 10 px further down.
        Dim x1 As Integer = pbV.Width - 2
        Dim y1 As Integer = -3
        For i = 0 To Main._graphValues(10).lwSel.Items.Count - 1 Step 1
            ' Rows alternate between two greens; the Select below overrides warning flags with
            ' orange or red, matching the cell colors in pbGraph.
            If Flag Then
                B = New SolidBrush(Color.FromArgb(200, 150, 255, 150))
            Else
                B = New SolidBrush(Color.FromArgb(200, 100, 205, 100))
            End If
            Flag = Not Flag
            Select Case Main._graphValues(Index).lwSel.Items(i).Text
                Case "Range Limit", "No Serial Link"
                    B = New SolidBrush(Color.FromArgb(200, 255, 173, 20))
                Case "ErrorCode", "Failsafe"
                    B = New SolidBrush(Color.FromArgb(200, 255, 50, 50))
                Case "LowBat", "Emerg. Landing"
                    B = New SolidBrush(Color.FromArgb(200, 205, 0, 0))
            End Select

            gpbV.DrawString(Main._graphValues(Index).lwSel.Items(i).Text, New Drawing.Font("Courier New", 8), B, x1, y1, sf)
            y1 += 10
        Next
        'Create Bitmap for pbGraph

        If pbGraph.Image IsNot Nothing Then pbGraph.Image.Dispose()
        pbGraph.Image = New Bitmap(pbGraph.Width, pbGraph.Height)
        Dim gGraph As Graphics
        gGraph = Graphics.FromImage(pbGraph.Image)

        Dim p As Pen = New Pen(Color.FromArgb(200, 0, 50, 0), 1)
        Dim r As New Rectangle(0, pbGraph.Height - 9, pbGraph.Width, 9)

        'Fill background of graph
        gGraph.FillRectangle(Brushes.Black, r)

        ' Anti-aliasing is applied only when the smoothing box in the values window is checked.
        If Main._graphValues(Index).cbSmoothing.Checked Then
            gGraph.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        End If
        Dim br As Brush
        Dim ok As Boolean = False
        ' Outer loop gives one row per selected item and inner loop one cell per point; br is
        ' reset for each row so a warning color does not carry over into the next row.
        For Each lvi As ListViewItem In Main._graphValues(Index).lwSel.Items
            ok = False
            br = Brushes.GreenYellow
            For i = firstSeg To lastSeg
                Dim row As Integer
                Dim valtopaint As Double = 0
                ok = False
                ' Cases match on the item's Name, while pbV shows its Text. Each flag string such
                ' as "0x24" becomes the VB literal "&H24" (36) for CInt, and a flag counts as set
                ' when all bits of its ErrorCodesBits mask are on.
                Select Case lvi.Name
                    'ErrorCodes
                    Case "Free"
                        If Main.ErrorCodesBits(0) = (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(0)) Then ok = True
                    Case "Position Hold"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(1)) = Main.ErrorCodesBits(1) Then ok = True
                    Case "Coming Home"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(2)) = Main.ErrorCodesBits(2) Then ok = True
                    Case "Range Limit"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(3)) = Main.ErrorCodesBits(3) Then
                            ok = True
                            br = Brushes.Orange
                        End If
                    Case "No Serial Link"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(4)) = Main.ErrorCodesBits(4) Then
                            ok = True
                            br = Brushes.Orange
                        End If
                    Case "Target Reached"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(5)) = Main.ErrorCodesBits(5) Then ok = True
                        row = lvi.Index
                    Case "Manual Control"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(6)) = Main.ErrorCodesBits(6) Then ok = True
                    Case "GPS OK"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.NCFlag.Replace("0x", "&H")) And Main.ErrorCodesBits(7)) = Main.ErrorCodesBits(7) Then ok = True
                        'FCFlags2
                    Case "Motor Run"
                        ' FCFlags2(0) is the first flag byte and FCFlags2(1), used from "Carefree"
                        ' on, the second; both use the same bit masks as NCFlag.
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(0)) = Main.ErrorCodesBits(0) Then ok = True
                    Case "Fly"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(1)) = Main.ErrorCodesBits(1) Then ok = True
                    Case "Calibrate"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(2)) = Main.ErrorCodesBits(2) Then ok = True
                    Case "Start"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(3)) = Main.ErrorCodesBits(3) Then ok = True
                    Case "Emerg. Landing"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(4)) = Main.ErrorCodesBits(4) Then
                            ok = True
                            br = Brushes.Red
                        End If
                    Case "LowBat"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(5)) = Main.ErrorCodesBits(5) Then
                            ok = True
                            br = Brushes.Red
                        End If
                    Case "Vario trim up"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(6)) = Main.ErrorCodesBits(6) Then ok = True
                    Case "Vario trim down"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(0).Replace("0x", "&H")) And Main.ErrorCodesBits(7)) = Main.ErrorCodesBits(7) Then ok = True
                        'FCFlags3
                    Case "Carefree"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(1).Replace("0x", "&H")) And Main.ErrorCodesBits(0)) = Main.ErrorCodesBits(0) Then ok = True
                    Case "Alt Hold"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(1).Replace("0x", "&H")) And Main.ErrorCodesBits(1)) = Main.ErrorCodesBits(1) Then ok = True
                    Case "Failsafe"
                        If (CInt(Main.MKGPX.trk.trkseg.trkpt(i).ext.FCFlags2(1).Replace("0x", "&H")) And Main.ErrorCodesBits(2)) = Main.ErrorCodesBits(2) Then
                            ok = True
                            br = Brushes.Red
                        End If
                    Case "ErrorCode"
                        ' An error is any code string other than "000".
                        If Main.MKGPX.trk.trkseg.trkpt(i).ext.ErrorCode <> "000" Then
                            ok = True
                            br = Brushes.Red
                        End If
                    Case Else
                        ' A name with no case skips the point, so such a row stays empty.
                        Continue For
                End Select

                row = lvi.Index

                ' Cell of point i in row r: with Tx 7, i = firstSeg + 5 and r = 2 the rectangle is
                ' x 35, y 21, 7 by 7, leaving gaps between rows.
                Dim x0 As Integer = Tx * i - Tx * firstSeg
                Dim y0 As Double = (10 * row) + 1
                rect = New Rectangle(x0, y0, Tx, 7)
                ' Set flags are filled in the row's color; unset ones get a dark green outline, so
                ' every point still has a visible cell.
                If ok = True Then gGraph.FillRectangle(br, rect) Else gGraph.DrawRectangle(p, rect)
            Next
        Next
        gGraph.Dispose()
        gpbV.Dispose()
        gpbT.Dispose()
        sf.Dispose()
        p.Dispose()
        B.Dispose()
        ' Refreshes the "ErrorCode" row position for the tooltip in pbGraph_MouseMove, since the
        ' selection may have changed.
        GetErrorFlagPos()
    End Sub
    ''' <summary>
    ''' Removes all three images; the next UpdateGraph draws them again.
    ''' </summary>
    Public Sub Clear()
        pbV.Image = Nothing
        pbT.Image = Nothing
        pbGraph.Image = Nothing
    End Sub
    Private Sub pbGraph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = MouseButtons.Left Then
            xyMoveLast = e.Location
            ' Point i fills the cell from Tx * (i - firstSeg) to the next Tx pixels.
            Dim i As Long = CLng(Math.Floor(e.X / Tx)) + firstSeg
            If i < firstSeg Then i = firstSeg
            If i > lastSeg Then i = lastSeg
            ' Main.SyncTime holds the selected point for this form; SyncTime() on mouse up scrolls
            ' to it.
            Main.SyncTime(Me) = i
        ElseIf e.Button = MouseButtons.Right Then
            ' A right click restores the default cell width and redraws.
            ResetGraph(True, True, True)
        End If
    End Sub
    Private Sub pbGraph_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbGraph.MouseUp
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            pbGraph.Cursor = Cursors.Cross
            SyncTime()
            ' After a click, GridView is scrolled to the column of the flag row under the pointer.
            GridViewShowErrorColumn(e.Y)
        End If
    End Sub
    Private Sub pbGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbGraph.MouseMove
        ' The tool strip reappears only on the first move after entering, near the top, while the
        ' form has focus.
        If MouseEntered And e.Y < ToolStrip1.Height And Me.Focused Then ToolStrip1.Visible = True
        MouseEntered = False
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If e.Button = MouseButtons.Left Then
            ' Moves of 5 px or less change nothing but still move the reference point, so only
            ' quick drags change the cell width: left narrows it, right widens it.
            If xyMoveLast.X > e.Location.X Then
                If xyMoveLast.X - e.Location.X > 5 Then
                    If Tx > 2 Then Tx -= 1
                End If
            ElseIf xyMoveLast.X < e.Location.X Then
                If e.Location.X - xyMoveLast.X > 5 Then
                    If Tx < 20 Then Tx += 1
                End If
            End If
            xyMoveLast = e.Location
            ' The redraw is left to TimerUpdate, so a drag over several move events is not redrawn
            ' once for each of them.
            TimerUpdate.Enabled = True
        End If

        If ErrorFlag Then
            ' The tooltip applies only inside the 10 px band of the "ErrorCode" row.
            If e.Location.Y >= ErrorFlagYMin And e.Location.Y <= ErrorFlagYMin + 9 Then
                ' The pixel is mapped to a point through the cell center: with Tx 7, x 45 gives
                ' (45 - 3.5) / 7 = 5.93, rounded to index 6 from firstSeg.
                If Main.MKGPX.trk.trkseg.trkpt((e.Location.X - Tx / 2) / Tx + firstSeg).ext.ErrorCode <> "000" Then
                    lblErrorCode.Text = Main.ErrorCodesNaviStrings(Main.MKGPX.trk.trkseg.trkpt((e.Location.X - Tx / 2) / Tx + firstSeg).ext.ErrorCode)
                    ' The label is placed in window coordinates by taking off the scroll offset;
                    ' it goes right of the pointer unless it would run past the window width minus
                    ' 135, then left of it.
                    If (e.Location.X - Panel1.HorizontalScroll.Value) < (Me.Width - 135 - lblErrorCode.Width) Then
                        lblErrorCode.Left = e.Location.X - Panel1.HorizontalScroll.Value + 1
                    Else
                        lblErrorCode.Left = e.Location.X - Panel1.HorizontalScroll.Value - 1 - lblErrorCode.Width
                    End If
                    lblErrorCode.Top = e.Location.Y + 10
                    lblErrorCode.Visible = True
                    ' Leaving here keeps the label shown; every other path falls through and hides
                    ' it.
                    Exit Sub
                End If
            End If
        End If
        lblErrorCode.Visible = False
    End Sub
    ''' <summary>
    ''' Only time is used: it restores Tx to 7 before the redraw.
    ''' </summary>
    Private Sub ResetGraph(ByVal xy As Boolean, ByVal values As Boolean, ByVal time As Boolean)
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        If time Then
            Tx = 7
        End If
        UpdateGraph(False, True)
    End Sub
    Private Sub tsbReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReset.Click
        UpdateGraph(False, True, True)

        SyncTime()
    End Sub
    Public Sub SyncTime()
        Dim Selection As Long
        If Main.MKGPX.trk.trkseg.trkpt Is Nothing Then Exit Sub
        Selection = Main.SyncTime(Me)
        ' Center of the selected cell: with Tx 7, selection 106 and firstSeg 100, pos = 3.5 + 42 =
        ' 45.5, stored as 46.
        Dim pos As Long = (Tx / 2) + ((Selection - firstSeg) * Tx)
        Dim scrollto As Integer

        ' The panel scrolls only when the cell is within 5 px of the right edge or left of the
        ' view; it then centers the cell, clamped to the scroll bar's Minimum and Maximum.
        If (pos) - Panel1.HorizontalScroll.Value >= Panel1.Width - 5 Then
            scrollto = pos - (Panel1.Width / 2)
            If scrollto > Panel1.HorizontalScroll.Maximum Then
                scrollto = Panel1.HorizontalScroll.Maximum
            End If
            Panel1.HorizontalScroll.Value = scrollto
            Panel1.HorizontalScroll.Value = scrollto
        ElseIf (pos) - Panel1.HorizontalScroll.Value <= 0 Then
            scrollto = pos - (Panel1.Width / 2)
            If scrollto < Panel1.HorizontalScroll.Minimum Then
                scrollto = Panel1.HorizontalScroll.Minimum
            End If
            Panel1.HorizontalScroll.Value = scrollto
            Panel1.HorizontalScroll.Value = scrollto
        End If

        ' The time marker pTime is moved to the selected cell's center pixel.
        pTime.Left = pos
    End Sub

    Private Sub TimerUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUpdate.Tick
        ' Stopped first so one drag burst gives one redraw; the current Tx is kept because reset
        ' is False.
        TimerUpdate.Enabled = False
        UpdateGraph(False, False)
    End Sub

    Private Sub Panel1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Panel1.Scroll
        ' Keeps the labels level with their rows and the point numbers at the bottom of the panel
        ' while scrolling.
        pbV.Top = Panel1.Top - Panel1.VerticalScroll.Value
        If Panel1.HorizontalScroll.Visible Then
            pbT.Top = Panel1.Height - pbT.Height - 17
        Else
            pbT.Top = Panel1.Height - pbT.Height
        End If

    End Sub
    ''' <summary>
    ''' Tries each flag in a fixed order and stops at the first whose row lies under mousey and
    ''' whose column exists in GridView; does nothing while GridView is hidden.
    ''' </summary>
    Private Sub GridViewShowErrorColumn(ByVal mousey As Integer)
        If GridView.Visible = False Then Exit Sub
        If Not CheckErrorFlag("ErrorCode", "ErrorCode", mousey) Then
            If Not CheckErrorFlag("LowBat", "FCFlags2", mousey) Then
                If Not CheckErrorFlag("Failsafe", "FCFlags2", mousey) Then
                    If Not CheckErrorFlag("Emerg. Landing", "FCFlags2", mousey) Then
                        If Not CheckErrorFlag("Free", "NCFlag", mousey) Then
                            If Not CheckErrorFlag("Position Hold", "NCFlag", mousey) Then
                                If Not CheckErrorFlag("Coming Home", "NCFlag", mousey) Then
                                    If Not CheckErrorFlag("Range Limit", "NCFlag", mousey) Then
                                        If Not CheckErrorFlag("No Serial Link", "NCFlag", mousey) Then
                                            If Not CheckErrorFlag("Target Reached", "NCFlag", mousey) Then
                                                If Not CheckErrorFlag("Manual Control", "NCFlag", mousey) Then
                                                    If Not CheckErrorFlag("GPS OK", "NCFlag", mousey) Then
                                                        If Not CheckErrorFlag("Motor Run", "FCFlags2", mousey) Then
                                                            If Not CheckErrorFlag("Fly", "FCFlags2", mousey) Then
                                                                If Not CheckErrorFlag("Calibrate", "FCFlags2", mousey) Then
                                                                    If Not CheckErrorFlag("Start", "FCFlags2", mousey) Then
                                                                        If Not CheckErrorFlag("Vario trim up", "FCFlags2", mousey) Then
                                                                            If Not CheckErrorFlag("Vario trim down", "FCFlags2", mousey) Then
                                                                                If Not CheckErrorFlag("Carefree", "FCFlags2", mousey) Then
                                                                                    If Not CheckErrorFlag("Alt Hold", "FCFlags2", mousey) Then
                                                                                        Exit Sub
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True after scrolling GridView to the column of ErrorName's row, if mousey falls on
    ''' that row. Returns False when the name is not selected, the pointer is on another row, or no
    ''' matching column exists.
    ''' </summary>
    Private Function CheckErrorFlag(ByVal ErrorName As String, ByVal ErrorColumn As String, ByVal mousey As Integer) As Boolean
        Dim i As Integer
        Dim ok As Boolean
        Dim j As Integer
        For i = 0 To Main._graphValues(Index).lwSel.Items.Count - 1
            If Main._graphValues(Index).lwSel.Items(i).Text = ErrorName Then
                ok = True
                Exit For
            End If
        Next
        ' A name that is not selected leaves the function with its default result False.
        If Not ok = True Then Exit Function
        ok = False
        If i >= 0 Then
            ' Row i is hit for mousey from (i + 1) * 10 - 9 to (i + 1) * 10; row 2 takes mousey 21
            ' to 30, which covers its cells at 21 to 28.
            If ((i + 1) * 10 >= mousey) And ((i + 1) * 10 <= mousey + 9) Then
                Dim ColumnValue As Boolean = False
                Dim ColumnTextValue As Boolean = False
                Dim valueColumn As Integer
                ' Records the plain column and stops at the "(Text)" column, so j is left on the
                ' text column when one is found.
                For j = 0 To GridView.gView.Columns.Count - 1
                    If GridView.gView.Columns(j).HeaderText = ErrorColumn Then
                        ColumnValue = True
                        valueColumn = j
                    End If
                    If GridView.gView.Columns(j).HeaderText = (ErrorColumn & "(Text)") Then
                        ColumnTextValue = True
                        Exit For
                    End If
                Next
                If ColumnValue Or ColumnTextValue Then
                    ' Without the "(Text)" column the value column is scrolled into view.
                    If Not ColumnTextValue Then j = valueColumn
                    GridView.gView.FirstDisplayedScrollingColumnIndex = j
                    CheckErrorFlag = True
                    Exit Function
                End If
            End If
        End If
        CheckErrorFlag = False
    End Function
    Private Sub GraphViewFlags_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Redraws on becoming visible, keeping the current cell width.
        If Me.Visible Then UpdateGraph(False, False)
    End Sub

    ''' <summary>
    ''' Shared by the form, tool strip and both picture boxes; it only arms MouseEntered while the
    ''' form has focus.
    ''' </summary>
    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter, Me.MouseEnter, pbV.MouseEnter, pbGraph.MouseEnter
        If Me.Focused = False Then Exit Sub
        MouseEntered = True
    End Sub

    Private Sub ToolStrip1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseLeave
        ' Hiding is delayed by a timer, and a move back over the strip stops it.
        TimerToolsTripHide.Enabled = True
    End Sub

    Private Sub TimerToolsTripHide_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerToolsTripHide.Tick
        TimerToolsTripHide.Enabled = False
        ' The timer runs once: it stops itself before hiding the strip.
        ToolStrip1.Visible = False
    End Sub

    Private Sub ToolStrip1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolStrip1.MouseMove
        TimerToolsTripHide.Enabled = False
    End Sub

    Private Sub GraphViewFlags_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' A positive delta (wheel up) moves the view left by Delta pixels; the new value is
        ' clamped to the scroll range.
        If (Panel1.HorizontalScroll.Value - e.Delta) > Panel1.HorizontalScroll.Maximum Then
            Panel1.HorizontalScroll.Value = Panel1.HorizontalScroll.Maximum
        ElseIf (Panel1.HorizontalScroll.Value - e.Delta) < Panel1.HorizontalScroll.Minimum Then
            Panel1.HorizontalScroll.Value = Panel1.HorizontalScroll.Minimum
        Else
            Panel1.HorizontalScroll.Value -= e.Delta
        End If
    End Sub
    ''' <summary>
    ''' Finds the "ErrorCode" row by Text and keeps its top pixel, e.g. row 3 gives 30 and a band of
    ''' 30 to 39; with no such row the tooltip is switched off.
    ''' </summary>
    Private Sub GetErrorFlagPos()
        Dim i As Integer
        Dim ok As Boolean
        For i = 0 To Main._graphValues(Index).lwSel.Items.Count - 1
            If Main._graphValues(Index).lwSel.Items(i).Text = "ErrorCode" Then
                ok = True
                Exit For
            End If
        Next
        If Not ok = True Then
            ErrorFlagYMin = 0
            ErrorFlag = False
            Exit Sub
        End If
        ErrorFlagYMin = i * 10
        ErrorFlag = True
    End Sub

    Private Sub pbGraph_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbGraph.MouseLeave
        ' The error label is hidden when the pointer leaves the graph, since no MouseMove hides it
        ' there.
        lblErrorCode.Visible = False
    End Sub

End Class
