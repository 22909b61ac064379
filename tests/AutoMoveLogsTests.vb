Imports MK_GPXTool

''' <summary>
''' Tests for three things: how Main copies a card's logs into the log folder, how it offers to move
''' the logs of an inserted drive, and how the auto-move menu item starts and stops SDDetect and
''' keeps its state in the saved configuration.
''' </summary>
Public Class AutoMoveLogsTests

    ''' <summary>
    ''' Builds root\20120601\GPX\name and writes root into it as its text, so a later read of any
    ''' copy tells which root the file came from.
    ''' </summary>
    Private Shared Function NewLog(ByVal root As String, ByVal name As String) As String
        Dim file As String = Path.Combine(root, "20120601", "GPX", name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, root)
        Return file
    End Function

    <Fact>
    Public Sub ACopiedLogWhoseNameIsTakenGetsTheNextFreeNumber()
        ' A fresh folder for each run keeps runs apart; it is deleted at the end.
        Dim temp As String = Path.Combine(Path.GetTempPath(), "mkgpx-copy-" & Guid.NewGuid.ToString("N"))
        ' Both names clash: GPS00042 and track exist on the card and in logs, and logs also holds
        ' GPS00043.
        NewLog(Path.Combine(temp, "card"), "GPS00042.GPX")
        NewLog(Path.Combine(temp, "logs"), "GPS00042.GPX")
        NewLog(Path.Combine(temp, "logs"), "GPS00043.GPX")
        NewLog(Path.Combine(temp, "card"), "track.GPX")
        NewLog(Path.Combine(temp, "logs"), "track.GPX")
        RunUI(Sub()
                  Assert.True(StartMain().CopyDirectory(Path.Combine(temp, "card"), Path.Combine(temp, "logs")))
              End Sub)
        Dim gpx As String = Path.Combine(temp, "logs", "20120601", "GPX")
        ' The card's GPS00042 finds 42 and 43 taken in logs, so it is stored as GPS00044, while
        ' the existing GPS00042 keeps the logs' text.
        Assert.Equal(Path.Combine(temp, "card"), File.ReadAllText(Path.Combine(gpx, "GPS00044.GPX")))
        Assert.Equal(Path.Combine(temp, "logs"), File.ReadAllText(Path.Combine(gpx, "GPS00042.GPX")))
        ' A name with no number gets "_1" added before the extension instead.
        Assert.Equal(Path.Combine(temp, "card"), File.ReadAllText(Path.Combine(gpx, "track_1.GPX")))
        ' A day folder that cannot be made, here for a file of its name, fails the whole copy.
        File.WriteAllText(Path.Combine(temp, "logs", "20120602"), "")
        ' The card now has a 20120602 day, so the copy must create logs\20120602, where a file
        ' already stands.
        Directory.CreateDirectory(Path.Combine(temp, "card", "20120602", "GPX"))
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  ' The failing copy is expected to show a message box, so CloseMessageBox is
                  ' armed before the call and CopyDirectory can return False instead of waiting.
                  AnswerWhenShown(AddressOf CloseMessageBox)
                  Assert.False(m.CopyDirectory(Path.Combine(temp, "card"), Path.Combine(temp, "logs")))
              End Sub)
        Directory.Delete(temp, True)
    End Sub

    <Fact>
    Public Sub TheLogsOfAnInsertedCardAreMovedOnYesAndLeftOnNo()
        Dim temp As String = Path.Combine(Path.GetTempPath(), "mkgpx-card-" & Guid.NewGuid.ToString("N"))
        ' The card root ends with a separator, as SDDetect hands it over, so Main can append "log"
        ' to it.
        Dim card As String = Path.Combine(temp, "card") & Path.DirectorySeparatorChar
        Dim logs As String = Path.Combine(temp, "logs")
        ' The card's only log lies under card\log and has the same name as the one already in
        ' logs.
        Dim onCard As String = NewLog(Path.Combine(card, "log"), "GPS00001.GPX")
        NewLog(logs, "GPS00001.GPX")
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  m.FBDlog.SelectedPath = logs
                  ' The answer acts only once AutoMoveLogs is visible; No must leave the card's
                  ' file where it is.
                  AnswerWhenShown(Function() Forms.AutoMoveLogs.Visible AndAlso ClickButton(Forms.AutoMoveLogs.btnNo))
                  m.InsertDetected(card)
                  Assert.True(File.Exists(onCard))
                  AnswerWhenShown(Function() Forms.AutoMoveLogs.Visible AndAlso ClickButton(Forms.AutoMoveLogs.btnYes))
                  ' The same card inserted again is offered again, and this time Yes moves its
                  ' log.
                  m.InsertDetected(card)
                  Assert.Equal("1 new log(s) in 1 dirs found in drive " & card & vbNewLine & "Do you want me to move them to your Log-Directory?", Forms.AutoMoveLogs.lblText.Text)
                  ' After the move the log folder has one day folder holding the old log and the
                  ' moved one.
                  Assert.Equal("(1 dirs / 2 logs)", m.lblLogsStat.Text)
              End Sub)
        ' A moved day folder is removed from the card, not just copied.
        Assert.False(Directory.Exists(Path.Combine(card, "log", "20120601")))
        ' The moved GPS00001 clashes with the existing one and becomes GPS00002; its text shows it
        ' came from card\log.
        Assert.Equal(Path.Combine(card, "log"), File.ReadAllText(Path.Combine(logs, "20120601", "GPX", "GPS00002.GPX")))
        Directory.Delete(temp, True)
    End Sub

    ''' <summary>
    ''' Returns True so the click can be the last part of an AndAlso condition handed to
    ''' AnswerWhenShown.
    ''' </summary>
    Private Shared Function ClickButton(ByVal button As Button) As Boolean
        button.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub AutoMoveWatchesForDrivesAndIsSavedWithTheConfiguration()
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  ' Turning auto-move on shows SDDetect and starts its drive polling.
                  m.AutoMoveNewLogsToolStripMenuItem.PerformClick()
                  Assert.True(Forms.SDDetect.Visible)
                  Assert.True(Forms.SDDetect.TimerDrives.Enabled)
                  m.Close()
              End Sub)
        RunUI(Sub()
                  ' keepConfig keeps what the first Main saved on closing, so auto-move comes back
                  ' on and SDDetect is shown at start.
                  Dim m As Main = StartMain(keepConfig:=True)
                  Assert.True(m.AutoMoveNewLogsToolStripMenuItem.Checked)
                  Dim detect As SDDetect = Forms.SDDetect
                  Assert.True(detect.Visible)
                  ' Turning it off closes SDDetect, whose FormClosing handler stops the timer
                  ' before disposal.
                  m.AutoMoveNewLogsToolStripMenuItem.PerformClick()
                  Assert.False(m.AutoMoveNewLogsToolStripMenuItem.Checked)
                  Assert.True(detect.IsDisposed)
                  Assert.False(detect.TimerDrives.Enabled)
              End Sub)
    End Sub

End Class
