''' <summary>
''' A settings dialog for the Map form's path drawing: Shown copies Map's current values into the
''' controls, the user edits them, and Apply writes them back to Map and calls UpdatePos. Panel1 and
''' Panel2 hold the working path and background colours, and Apply reads those panels rather than
''' the colour dialogs. The labels of the size slider and both brightness boxes depend on the swap
''' checkbox, so its handler also re-runs the invert handler. Cancel closes without writing anything
''' back, but changes already applied stay in Map.
''' </summary>
Public Class MapSettings

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK reuses Apply's handler so that both save exactly the same values. Passing Nothing for
        ' the event arguments works because Apply never reads them.
        Me.btnApply_Click(Me, Nothing)
        Me.Close()
    End Sub

    Private Sub MapSettings_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Each panel is seeded from Map because Apply copies the panel colours, not the dialog
        ' colours, back into Map.
        Panel1.BackColor = Map.pathColor
        Panel2.BackColor = Map.backColorNoMap
        ColorDialog2.Color = Map.backColorNoMap
        ColorDialog1.Color = Map.pathColor
        tbSize.Value = Map.maxPathSize
        cbSwapAltSpeed.Checked = Map.swapAltSpeedSettings
        cbBrightness.Checked = Map.Brightness
        cbSwapAltSpeed.Checked = Map.swapAltSpeedSettings
        cbInvertBrightness.Checked = Map.InvertBrightness
    End Sub

    Private Sub tbSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSize.ValueChanged
        If cbSwapAltSpeed.Checked Then
            ' The label names whichever quantity drives path size: altitude when swap is checked,
            ' otherwise speed.
            Me.lblPathSize.Text = "Use altitude=path size (0=off):  " & tbSize.Value
        Else
            Me.lblPathSize.Text = "Use speed=path size (0=off):  " & tbSize.Value
        End If
    End Sub


    Private Sub btnOpenColorDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenColorDialog.Click
        ' If the picker is cancelled, Color keeps its previous value, so the panel stays
        ' unchanged. The picker has no alpha, so the slider's is kept.
        Me.ColorDialog1.ShowDialog(Me)
        Panel1.BackColor = System.Drawing.Color.FromArgb(tbAlpha.Value, Me.ColorDialog1.Color)
    End Sub

    Private Sub tbAlpha_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAlpha.ValueChanged
        'apply transparency to the selected colour
        Panel1.BackColor = System.Drawing.Color.FromArgb(tbAlpha.Value, Panel1.BackColor.R, Panel1.BackColor.G, Panel1.BackColor.B)
        ' Syncing the dialog means the next pick starts from the colour the panel shows now.
        ColorDialog1.Color = Panel1.BackColor
        lblAlpha.Text = "Alpha: " & tbAlpha.Value
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cbSwapAltSpeed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSwapAltSpeed.CheckedChanged
        If cbSwapAltSpeed.Checked Then
            Me.lblPathSize.Text = "Use altitude=path size (0=off):  " & tbSize.Value
            Me.cbBrightness.Text = "Use speed=path brightness"
        Else
            Me.lblPathSize.Text = "Use speed=path size (0=off):  " & tbSize.Value
            Me.cbBrightness.Text = "Use altitude=path brightness"
        End If
        ' The invert label names whichever quantity drives brightness, and that follows the swap
        ' setting, so it has to be refreshed here as well.
        Me.cbInvertBrightness_CheckedChanged(Me, Nothing)
    End Sub

    Private Sub cbInvertBrightness_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbInvertBrightness.CheckedChanged
        If cbSwapAltSpeed.Checked Then
            If cbInvertBrightness.Checked Then
                Me.cbInvertBrightness.Text = "Invert brightness direction (Max. speed = dark)"
            Else
                Me.cbInvertBrightness.Text = "Invert brightness direction (Max. speed = bright)"
            End If
        Else
            If cbInvertBrightness.Checked Then
                Me.cbInvertBrightness.Text = "Invert brightness direction (Max. height = dark)"
            Else
                Me.cbInvertBrightness.Text = "Invert brightness direction (Max. height = bright)"
            End If
        End If
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Map.maxPathSize = tbSize.Value
        Map.pathColor = Panel1.BackColor
        Map.Brightness = cbBrightness.Checked
        Map.swapAltSpeedSettings = cbSwapAltSpeed.Checked
        Map.InvertBrightness = cbInvertBrightness.Checked
        Map.FullMapDrawn = False
        Map.backColorNoMap = Panel2.BackColor
        ' The new background is shown at once only in no-map mode. Otherwise it is just stored in
        ' backColorNoMap.
        If Map.NoMapToolStripMenuItem.Checked Then Map.pbCourse.BackColor = Panel2.BackColor
        Map.UpdatePos()
    End Sub

    Private Sub btnOpenColorDialogBackgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenColorDialogBackgr.Click
        Me.ColorDialog2.ShowDialog(Me)
        ' There is no alpha slider for the background, so the picker's colour is used as it is. A
        ' cancelled picker leaves Color, and so the panel, unchanged.
        Panel2.BackColor = Me.ColorDialog2.Color
    End Sub
End Class
