Imports System.IO

''' <summary>
''' All values of the loaded log, one row per track point and one column per value picked in
''' GridViewValues. A selected row sets the common time; several selected rows are the range
''' every view limits itself to.
''' </summary>
Public Class GridView
    ''' <summary>
    ''' Lowest and highest selected row while several rows are selected, else both 0.
    ''' </summary>
    Public firstselected As Long
    Public lastselected As Long
    ''' <summary>
    ''' Set while the grid is rebuilt, so its selection changes are not taken as the user's.
    ''' </summary>
    Public suspend As Boolean

    Private Sub GridView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        'Don't close window, just hide it
        e.Cancel = True
        Me.Visible = False
    End Sub

    Private Sub GridView_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move, Me.Resize
        ' A minimized window reports an off-screen location, so it is not stored.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        Main.MKGridPos = Me.Location
        Main.MKGridSiz = Me.Size
    End Sub

    Private Sub tsbSelectValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectValues.Click
        If Not GridViewValues.Visible Then GridViewValues.Show(Me)
    End Sub

    ''' <summary>
    ''' One column per item of GridViewValues.lwSel (its Name is the index into
    ''' Main.DataValueNames) and one row per track point.
    ''' </summary>
    Public Sub UpdateGrid()
        suspend = True
        gView.Rows.Clear()
        gView.Columns.Clear()
        If Not Main.MKGPX.trk.trkseg.trkpt Is Nothing Then
            For Each item As ListViewItem In GridViewValues.lwSel.Items
                gView.Columns.Add(item.Name, Main.DataValueNames(item.Name))
                gView.Columns(gView.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            If gView.Columns.Count > 0 Then
                For Each trkpt As Main._TRKPT In Main.MKGPX.trk.trkseg.trkpt
                    Dim row(gView.Columns.Count - 1) As Object
                    For c As Integer = 0 To gView.Columns.Count - 1
                        row(c) = GetValue(trkpt, gView.Columns(c).Name)
                    Next
                    gView.Rows.Add(row)
                Next
                gView.ClearSelection()
                ' A selected range stays selected; a new log has no range.
                If lastselected > 0 Then
                    For i As Integer = CInt(firstselected) To CInt(lastselected)
                        gView.Rows(i).Selected = True
                    Next
                End If
            End If
        End If
        tsbExportCSV.Enabled = gView.Rows.Count > 0
        suspend = False
    End Sub

    ''' <summary>
    ''' The value of one point for an index into Main.DataValueNames; multi-value fields keep
    ''' their commas.
    ''' </summary>
    Private Function GetValue(ByVal trkpt As Main._TRKPT, ByVal index As Integer) As String
        With trkpt.ext
            Select Case index
                Case 0 : Return trkpt.lat
                Case 1 : Return trkpt.lon
                Case 2 : Return trkpt.ele
                Case 3 : Return trkpt.time
                Case 4 : Return trkpt.sat
                Case 5 : Return JoinValues(.Altimeter)
                Case 6 : Return .Variometer
                Case 7 : Return .Course
                Case 8 : Return .GroundSpeed
                Case 9 : Return .VerticalSpeed
                Case 10 : Return .FlightTime
                Case 11 : Return .Voltage
                Case 12 : Return .Current
                Case 13 : Return .Capacity
                Case 14 : Return .Voltage * .Current
                Case 15 : Return .RCQuality
                Case 16 : Return .RCRSSI
                Case 17 : Return JoinValues(.Compass)
                Case 18 : Return .NickAngle
                Case 19 : Return .RollAngle
                Case 20 : Return .MagnetField
                Case 21 : Return JoinValues(.MagnetInclination)
                Case 22 : Return JoinValues(.MotorCurrent)
                Case 23 : Return JoinValues(.BL_Temperature)
                Case 24 : Return .AvailableMotorPower
                Case 25 : Return .FC_I2C_ErrorCounter
                Case 26 : Return JoinValues(.AnalogInputs)
                Case 27 : Return .NCFlag
                Case 28 : Return FlagsText(.NCFlag, Main.NCFlagsStrings)
                Case 29 : Return JoinValues(.Servo)
                Case 30 : Return JoinValues(.WP)
                Case 31 : Return JoinValues(.FCFlags2)
                Case 32
                    If .FCFlags2 Is Nothing Then Return ""
                    Dim text As String = FlagsText(.FCFlags2(0), Main.FCFlagsStrings)
                    If .FCFlags2.Length > 1 AndAlso FlagsText(.FCFlags2(1), Main.FCFlagsStrings2) <> "" Then
                        If text <> "" Then text &= ", "
                        text &= FlagsText(.FCFlags2(1), Main.FCFlagsStrings2)
                    End If
                    Return text
                Case 33 : Return .ErrorCode
                Case 34
                    If IsNumeric(.ErrorCode) AndAlso CInt(.ErrorCode) < Main.ErrorCodesNaviStrings.Length Then Return Main.ErrorCodesNaviStrings(CInt(.ErrorCode))
                    Return .ErrorCode
                Case 35 : Return .TargetBearing
                Case 36 : Return .TargetDistance
                Case 37 : Return JoinValues(.RCSticks)
                Case 38 : Return JoinValues(.GPSSticks)
            End Select
        End With
        Return ""
    End Function

    Private Function JoinValues(ByVal values As IEnumerable) As String
        If values Is Nothing Then Return ""
        Return String.Join(",", values.Cast(Of Object))
    End Function

    ''' <summary>
    ''' Names of the set bits of a hex flags text ("0x82" or "82"); names(n) belongs to bit n, so
    ''' a list of three names reads bits 0 to 2 only.
    ''' </summary>
    Private Function FlagsText(ByVal flags As String, ByVal names() As String) As String
        If flags = "" Then Return ""
        Dim value As Integer = CInt("&H" & flags.Replace("0x", ""))
        Dim text As New List(Of String)
        For bit As Integer = 0 To names.Length - 1
            If (value And Main.ErrorCodesBits(bit)) = Main.ErrorCodesBits(bit) Then text.Add(names(bit))
        Next
        Return String.Join(", ", text)
    End Function

    Private Sub gView_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gView.SelectionChanged
        ' Closing the grid clears its rows, which is no choice of the user's.
        If suspend Or Disposing Or Main.timeIsSet Then Exit Sub
        If gView.SelectedRows.Count = 0 Then Exit Sub
        Dim first As Long = gView.Rows.Count
        Dim last As Long = -1
        For Each row As DataGridViewRow In gView.SelectedRows
            If row.Index < first Then first = row.Index
            If row.Index > last Then last = row.Index
        Next
        If first = last Then
            Dim hadRange As Boolean = firstselected <> 0 Or lastselected <> 0
            firstselected = 0
            lastselected = 0
            If hadRange Then UpdateRangeViews()
            Main.SyncTime(Me) = first
        Else
            firstselected = first
            lastselected = last
            UpdateRangeViews()
        End If
    End Sub

    ''' <summary>
    ''' Redraws the open views for the selected range, or for the whole track without one.
    ''' </summary>
    Private Sub UpdateRangeViews()
        For i As Integer = 0 To 9
            If Main._graphView(i).Visible And Main._graphView(i).WindowState <> FormWindowState.Minimized Then Main._graphView(i).UpdateGraph(True, True, True)
        Next
        If GraphViewFlags.Visible And GraphViewFlags.WindowState <> FormWindowState.Minimized Then GraphViewFlags.UpdateGraph(True, True)
        If Map.Visible And Map.WindowState <> FormWindowState.Minimized Then
            Map.FullMapDrawn = False
            Map.UpdateMap()
        End If
        Player.UpdatePlayer()
    End Sub

    Private Sub tsbExportCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExportCSV.Click
        If SaveCSVFileDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        ExportCSV(SaveCSVFileDialog.FileName)
    End Sub

    ''' <summary>
    ''' Writes the shown columns and rows, a header line first. Values hold commas, so the fields
    ''' are separated by ";".
    ''' </summary>
    Public Sub ExportCSV(ByVal file As String)
        Try
            Using sw As New StreamWriter(file)
                Dim fields As New List(Of String)
                For Each column As DataGridViewColumn In gView.Columns
                    fields.Add(column.HeaderText)
                Next
                sw.WriteLine(String.Join(";", fields))
                For Each row As DataGridViewRow In gView.Rows
                    fields.Clear()
                    For Each cell As DataGridViewCell In row.Cells
                        fields.Add(CStr(cell.Value))
                    Next
                    sw.WriteLine(String.Join(";", fields))
                Next
            End Using
        Catch ex As Exception
            MsgBox("Error writing CSV file:" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
