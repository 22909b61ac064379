Imports System.IO

''' <summary>
''' An invisible window that, while shown, watches for a newly attached drive and hands its root
''' to Main.InsertDetected. Closing it stops the watching.
''' </summary>
Public Class SDDetect
    Private knownDrives As New List(Of String)

    Private Sub SDDetect_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        knownDrives = GetDriveNames()
        TimerDrives.Enabled = True
    End Sub

    Private Sub SDDetect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        TimerDrives.Enabled = False
    End Sub

    Private Function GetDriveNames() As List(Of String)
        Dim names As New List(Of String)
        For Each drive As DriveInfo In DriveInfo.GetDrives()
            names.Add(drive.Name)
        Next
        Return names
    End Function

    Private Sub TimerDrives_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDrives.Tick
        Dim drives As List(Of String) = GetDriveNames()
        Dim newDrives As List(Of String) = drives.Except(knownDrives).ToList
        knownDrives = drives
        If newDrives.Count = 0 Then Exit Sub
        ' No polling while the user is asked about a drive.
        TimerDrives.Enabled = False
        For Each drive As String In newDrives
            ' The root ends with a separator, so Main can add "log" to it.
            If Not drive.EndsWith(Path.DirectorySeparatorChar) Then drive &= Path.DirectorySeparatorChar
            Main.InsertDetected(drive)
        Next
        TimerDrives.Enabled = True
    End Sub
End Class
