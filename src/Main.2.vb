Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Configuration"
    Private Sub Main_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SaveConfig(CurrentSetting)
    End Sub

    Private Property MapSettings() As String()
        Get
            ' The position of each entry is the stored format: the Set block reads the same
            ' indices, so add new values at the end rather than between existing ones. Slots start
            ' as "" so a menu group with nothing checked stays empty.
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
                ' The first checked item wins, so the saved code is 0 to 5 in this menu order. The
                ' Set block uses the same codes, so reordering one side alone restores the wrong
                ' item.
                If .QuadToolStripMenuItem.Checked Then settings(0) = CInt(0) Else If .QuadXToolStripMenuItem.Checked Then settings(0) = CInt(1) Else If .Y6ToolStripMenuItem.Checked Then settings(0) = CInt(2) Else If .HexaToolStripMenuItem.Checked Then settings(0) = CInt(3) Else If .OctoToolStripMenuItem.Checked Then settings(0) = CInt(4) Else If .CustomToolStripMenuItem.Checked Then settings(0) = CInt(5)

                If .FullToolStripMenuItem.Checked Then
                    settings(1) = CInt(0)
                ElseIf .NoneToolStripMenuItem.Checked Then
                    settings(1) = CInt(1)
                ElseIf .PaintToolStripMenuItem.Checked Then
                    settings(1) = CInt(2)
                ElseIf .TrailToolStripMenuItem.Checked Then
                    settings(1) = CInt(3)
                End If

                ' SelectedIndex is -1 when nothing is selected, and that value is stored as is.
                settings(2) = CInt(.tscbTrailLength.SelectedIndex)

                If .HybrideToolStripMenuItem.Checked Then
                    settings(3) = CInt(0)
                ElseIf .SatToolStripMenuItem.Checked Then
                    settings(3) = CInt(1)
                ElseIf .MapToolStripMenuItem.Checked Then
                    settings(3) = CInt(2)
                ElseIf .TerrainToolStripMenuItem.Checked Then
                    settings(3) = CInt(3)
                ElseIf .NoMapToolStripMenuItem.Checked Then
                    settings(3) = CInt(4)
                End If

                settings(4) = CStr(Map.zoom)
                settings(5) = CStr(Map.maxPathSize)
                settings(6) = CStr(Map.Brightness)
                ' Slots 6 to 8 hold "True" or "False" and are read back with CBool.
                settings(7) = CStr(Map.swapAltSpeedSettings)
                settings(8) = CStr(Map.InvertBrightness)

                ' The channels are stored in A, R, G, B order to match the argument order of
                ' Color.FromArgb. For example, opaque red is stored as 255, 255, 0, 0.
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
                ' Slots 0 to 3 are compared as numbers, so they must hold numeric text. The click
                ' handlers are called with Nothing as the event args, so they must not read e.
                If value(0) = 0 Then
                    .QuadToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = 1 Then
                    .QuadXToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = 2 Then
                    .Y6ToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = 3 Then
                    .HexaToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = 4 Then
                    .OctoToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(0) = 5 Then
                    .CustomToolStripMenuItem_Click(Me, Nothing)
                End If

                If value(1) = 0 Then
                    .FullToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(1) = 1 Then
                    .NoneToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(1) = 2 Then
                    .PaintToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(1) = 3 Then
                    .TrailToolStripMenuItem_Click(Me, Nothing)
                End If

                ' An index outside the list throws, while -1 clears the selection.
                .tscbTrailLength.SelectedIndex = value(2)

                If value(3) = 0 Then
                    .HybrideToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = 1 Then
                    .SatToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = 2 Then
                    .MapToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = 3 Then
                    .TerrainToolStripMenuItem_Click(Me, Nothing)
                ElseIf value(3) = 4 Then
                    .NoMapToolStripMenuItem_Click(Me, Nothing)
                End If

                Map.zoom = value(4)
                ' A zoom of 0 means automatic zoom, shown as "Zoom(Auto)". Any other value n is
                ' shown as "Zoom(n)".
                If value(4) = 0 Then
                    Map.tsbZoom.Text = "Zoom(Auto)"
                Else
                    Map.tsbZoom.Text = "Zoom(" & value(4) & ")"
                End If

                Map.maxPathSize = CInt(value(5))
                Map.Brightness = CBool(value(6))
                Map.swapAltSpeedSettings = CBool(value(7))
                Map.InvertBrightness = CBool(value(8))
                ' Each channel must be 0 to 255, or FromArgb throws.
                Map.pathColor = Color.FromArgb(CInt(value(9)), CInt(value(10)), CInt(value(11)), CInt(value(12)))

                ' A 13-entry array (indices 0 to 12) still loads, and backColorNoMap keeps its
                ' current value. Any longer array must reach index 16.
                If value.Length > 13 Then
                    Map.backColorNoMap = Color.FromArgb(CInt(value(13)), CInt(value(14)), CInt(value(15)), CInt(value(16)))
                End If
            End With
        End Set
    End Property
#End Region
End Class
