''' <summary>
''' Lets the user nudge two shared sync offsets on the VirtualOSD form by 0.1 per click, and step
''' its player position by 0.05 while playback is not running. Each offset click updates the shared
''' field and then its label, and that label change recomputes the shown difference. Each offset
''' click also puts an asterisk on the save button's text.
''' </summary>
Public Class OSDSync

    Private Sub btnSynStartUp100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSynStartUp100.Click
        VirtualOSD.startSync += 0.1
        lblSyncStart.Text = "StartSync: " & VirtualOSD.startSync
        VirtualOSD.tsbSaveSync.Text = "Save sync*"
    End Sub

    Private Sub btnSynStartDown100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSynStartDown100.Click
        VirtualOSD.startSync -= 0.1
        lblSyncStart.Text = "StartSync: " & VirtualOSD.startSync
        VirtualOSD.tsbSaveSync.Text = "Save sync*"
    End Sub

    Private Sub btnSynEndUp100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSynEndUp100.Click
        VirtualOSD.endSync += 0.1
        lblSyncEnd.Text = "EndSync: " & VirtualOSD.endSync
        VirtualOSD.tsbSaveSync.Text = "Save sync*"
    End Sub

    Private Sub btnSynEndDown100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSynEndDown100.Click
        VirtualOSD.endSync -= 0.1
        lblSyncEnd.Text = "EndSync: " & VirtualOSD.endSync
        VirtualOSD.tsbSaveSync.Text = "Save sync*"
    End Sub

    Private Sub lblSyncEnd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSyncEnd.TextChanged, lblSyncStart.TextChanged
        ' Both labels route here. The difference is read from the shared fields, not the label
        ' text, so it is correct because each click handler updates the field before the label.
        lblSyncDiff.Text = "Sync difference: " & (VirtualOSD.endSync - VirtualOSD.startSync)
    End Sub

    Private Sub btnSeekMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSeekMinus.Click
        ' The empty branch skips seeking when the play button reads "Pause" or no media is loaded.
        If VirtualOSD.tsbPlay.Text = "Pause" Or VirtualOSD.AxWMP.currentMedia Is Nothing Then
        Else
            ' The step only happens if the result stays above zero. At position 0.03 the click
            ' leaves the position unchanged rather than clamping it.
            If VirtualOSD.AxWMP.Ctlcontrols.currentPosition - 0.05 > 0 Then VirtualOSD.AxWMP.Ctlcontrols.currentPosition -= 0.05
            VirtualOSD.SyncBarText()
        End If
    End Sub

    Private Sub btnSeekPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSeekPlus.Click
        If VirtualOSD.tsbPlay.Text = "Pause" Or VirtualOSD.AxWMP.currentMedia Is Nothing Then
        Else
            ' The step only happens if the result stays below the media duration, so a seek can
            ' never pass the end.
            If VirtualOSD.AxWMP.Ctlcontrols.currentPosition + 0.05 < VirtualOSD.AxWMP.currentMedia.duration Then VirtualOSD.AxWMP.Ctlcontrols.currentPosition += 0.05
            VirtualOSD.SyncBarText()
        End If
    End Sub

End Class
