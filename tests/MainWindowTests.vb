Imports MK_GPXTool

''' <summary>
''' Covers the main window's start, its configuration files (writing at exit, reading at start,
''' import, switching between configurations), unit-dependent statistics and the log folder tree.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartCreatesTheGraphViewsAndLoadsTheDefaultConfiguration()
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  Assert.True(m.Visible)
                  ' Each graph view keeps the index it was created with.
                  For i As Integer = 0 To 9
                      Assert.Equal(i, m._graphView(i).Index)
                  Next
                  Assert.Equal(10, m._graphValues(10).Index)
                  Assert.False(m.isLoading)
                  ' Without a saved configuration: every grid value and the default graph values.
                  Assert.Equal(m.DataValueNames.Length, Forms.GridViewValues.lwSel.Items.Count)
                  ' Graph 0's default values are checked by their item Name keys.
                  Assert.Equal({"4", "12", "60"}, m._graphValues(0).lwSel.Items.Cast(Of ListViewItem).Select(Function(it) it.Name))
                  Assert.Equal(20, m._graphValues(10).lwSel.Items.Count)
                  Assert.Equal(255, Forms.Map.pathColor.A)
              End Sub)
    End Sub

    <Fact>
    Public Sub ClosingWritesTheConfigurationThatTheNextStartReadsBack()
        ' The first run changes settings in several windows and leaves through the Exit menu. The
        ' second run starts with the file that exit wrote.
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  m.INCHToolStripMenuItem.PerformClick()
                  m._graphValues(1).Show()
                  m._graphValues(1).txtGraphName.Text = "Alt, speed"
                  m._graphValues(1).OK_Button.PerformClick()
                  ' Unchecked after OK, so at exit the checkbox's own state has to be what is
                  ' saved.
                  m._graphValues(1).cbSmoothing.Checked = False
                  Forms.GridViewValues.Show()
                  Forms.GridViewValues.btnNone.PerformClick()
                  Forms.GridViewValues.lwAvail.Items(3).Selected = True
                  Forms.GridViewValues.btnAdd.PerformClick()
                  Forms.GridViewValues.OK_Button.PerformClick()
                  m.BorderlessGraphViewsToolStripMenuItem.PerformClick()
                  ' These handlers are called directly, with no sender or arguments.
                  Forms.Map.NoMapToolStripMenuItem_Click(Nothing, Nothing)
                  Forms.Map.TrailToolStripMenuItem_Click(Nothing, Nothing)
                  ' No copter icon checked leaves its slot empty.
                  For Each icon In {Forms.Map.QuadToolStripMenuItem, Forms.Map.QuadXToolStripMenuItem, Forms.Map.Y6ToolStripMenuItem, Forms.Map.HexaToolStripMenuItem, Forms.Map.OctoToolStripMenuItem, Forms.Map.CustomToolStripMenuItem}
                      icon.Checked = False
                  Next
                  Forms.Player.Visible = True
                  Forms.Player.Location = New Point(120, 130)
                  m.ExitToolStripMenuItem.PerformClick()
              End Sub)
        RunUI(Sub()
                  Dim errorBox As System.Windows.Forms.Timer = AnswerWhenShown(AddressOf CloseMessageBox)
                  Dim m As Main = StartMain(keepConfig:=True)
                  Assert.True(errorBox.Enabled)
                  errorBox.Dispose()
                  Assert.Equal(2, m.UNIT)
                  Assert.True(m.INCHToolStripMenuItem.Checked)
                  Assert.Equal("Units(INCH)", m.tsddbUnits.Text)
                  Assert.Equal("Alt, speed", m._graphView(1).GVName)
                  ' The menu item text carries the graph's one-based number as an accelerator,
                  ' followed by its name.
                  Assert.Equal("&2: Alt, speed", m.OpenNewGraphViewToolStripMenuItem.DropDownItems(1).Text)
                  Assert.False(m._graphValues(1).cbSmoothing.Checked)
                  Assert.Equal({"Time"}, Forms.GridViewValues.lwSel.Items.Cast(Of ListViewItem).Select(Function(it) it.Text))
                  Assert.False(m.BorderlessGraphViewsToolStripMenuItem.Checked)
                  Assert.True(Forms.Map.NoMapToolStripMenuItem.Checked)
                  Assert.True(Forms.Map.TrailToolStripMenuItem.Checked)
                  ' The Player's visibility and position are restored as well.
                  Assert.True(Forms.Player.Visible)
                  Assert.Equal(New Point(120, 130), Forms.Player.Location)
              End Sub)
        ' Settings > Import config... reads a chosen file the same way.
        Dim imported As String = Path.Combine(Path.GetTempPath(), "imported-" & Guid.NewGuid.ToString("N") & ".ini")
        ' The only saved configuration is moved to a temporary path. The next start then has
        ' nothing to read, and the import is all that can bring the settings back.
        File.Move(Path.Combine(Application.StartupPath, "MK_GPXTool.ini"), imported)
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  Assert.Equal(1, m.UNIT)
                  ' The answer is set up before the click, because the click shows the dialog
                  ' modally and the timer fills it in.
                  AnswerFileDialog(m.ImportSettingsFileDialog, imported)
                  m.ImportConfigToolStripMenuItem.PerformClick()
                  Assert.Equal(2, m.UNIT)
                  Assert.Equal("Alt, speed", m._graphView(1).GVName)
              End Sub)
        File.Delete(imported)
    End Sub

    <Fact>
    Public Sub ChoosingAnotherConfigurationSavesTheOutgoingOneAndLoadsTheChosenOne()
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  m._graphValues(0).Show()
                  m._graphValues(0).txtGraphName.Text = "One"
                  m._graphValues(0).OK_Button.PerformClick()
                  ' Switching to configuration 2 first writes the outgoing one to MK_GPXTool.ini.
                  ' Configuration 2 lives in MK_GPXTool_2.ini.
                  m.tsbmConfig2.PerformClick()
                  Assert.Equal("Config 2", m.tsddbConfig.Text)
                  Assert.Contains("MKGraphNames=One,", File.ReadAllText(Path.Combine(Application.StartupPath, "MK_GPXTool.ini")))
                  m._graphValues(0).Show()
                  m._graphValues(0).txtGraphName.Text = "Two"
                  m._graphValues(0).OK_Button.PerformClick()
                  ' Switching back saves "Two" into MK_GPXTool_2.ini and loads "One" from
                  ' MK_GPXTool.ini.
                  m.tsbmConfig1.PerformClick()
                  Assert.Equal("One", m._graphView(0).GVName)
                  Assert.Contains("MKGraphNames=Two,", File.ReadAllText(Path.Combine(Application.StartupPath, "MK_GPXTool_2.ini")))
              End Sub)
    End Sub

    <Fact>
    Public Sub UnitsShowTheStatisticsInTheChosenUnit()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  Assert.Contains("Max speed       : 36 km/h", m.txtStats.Text)
                  ' Averages are the sums over all six points divided by six.
                  Assert.Contains("Elevation(GPS)  : 525.1  527.6  530.1 m", m.txtStats.Text)
                  ' The three figures are minimum, average and maximum, as the Sats line labels
                  ' them.
                  Assert.Contains("Vertical speed  : -0.2  -0.2  0 m/s", m.txtStats.Text)
                  Assert.Contains("Max target dist.: 5 m", m.txtStats.Text)
                  Assert.Contains("Sats:        9  10  10 (min/avg/max)", m.txtStats.Text)
                  Assert.Contains("Current:    12.4  12  12.4 A", m.txtStats.Text)
                  Assert.Contains("Wattage:    190  192  195.92 W", m.txtStats.Text)
                  ' One line per motor, with its current and temperature as min/avg/max.
                  Assert.Contains("Motor1: 3.1  3.1  3.1 A       Temp: 41  41  41 °C", m.txtStats.Text)
                  m.INCHToolStripMenuItem.PerformClick()
                  ' Same maximum in miles per hour: 36 km/h ÷ 1.609 ≈ 22.4 mph.
                  Assert.Contains("Max speed       : 22.4 mph", m.txtStats.Text)
                  m.RAWToolStripMenuItem.PerformClick()
                  ' RAW shows the logged value: 1000 cm/s is 10 m/s, which is the 36 km/h above.
                  Assert.Contains("Max speed:        1000 cm/s", m.txtStats.Text)
                  Assert.Equal("Units(RAW)", m.tsddbUnits.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheLogTreeListsTheDayFoldersAndOpensWhatIsSelected()
        Dim root As String = Path.Combine(Path.GetTempPath(), "mkgpx-logs-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "20120601", "GPX"))
        Directory.CreateDirectory(Path.Combine(root, "20120530", "GPX"))
        Directory.CreateDirectory(Path.Combine(root, "20120529", "GPX"))
        Directory.CreateDirectory(Path.Combine(root, "notaday", "GPX"))
        File.Copy(DataFile("flight.gpx"), Path.Combine(root, "20120601", "GPX", "GPS00001.GPX"))
        File.Copy(DataFile("flight.gpx"), Path.Combine(root, "20120601", "GPX", "GPS00002.GPX"))
        File.Copy(DataFile("flight.gpx"), Path.Combine(root, "20120529", "GPX", "GPS00001.GPX"))
        RunUI(Sub()
                  ' A first start deletes any saved configuration. The file written next then
                  ' holds only the logs folder.
                  StartMain().Close()
                  File.WriteAllText(Path.Combine(Application.StartupPath, "MK_GPXTool.ini"), "LogsDirectory=" & root & vbCrLf)
                  Dim m As Main = StartMain(keepConfig:=True)
                  ' The empty GPX folder's placeholder is no log.
                  Assert.Equal("(3 dirs / 3 logs)", m.lblLogsStat.Text)
                  ' Nodes are found by name anywhere in the tree, and Single requires exactly one
                  ' match. Two levels up is the year node.
                  Dim day As TreeNode = m.TVLog.Nodes.Find("20120601", True).Single
                  Assert.Equal("2012", day.Parent.Parent.Text)
                  Assert.Equal("No GPX files found!", m.TVLog.Nodes.Find("20120530", True).Single.Nodes(0).Text)
                  ' Logs whose start time is missing or does not read are listed and let go of.
                  Dim noTime As String = Path.Combine(root, "20120601", "GPX", "GPS00003.GPX")
                  Dim badTime As String = Path.Combine(root, "20120601", "GPX", "GPS00004.GPX")
                  ' These two files are written after the tree was built, yet they are listed when
                  ' the day is selected.
                  File.WriteAllText(noTime, "<gpx>" & vbLf)
                  File.WriteAllText(badTime, "<time>not a time</time>" & vbLf)
                  m.TVLog.SelectedNode = day
                  Assert.Contains("GPS00001.GPX - ", m.txtStats.Text)
                  Assert.Contains("GPS00003.GPX - No GPS Time found!", m.txtStats.Text)
                  Assert.Contains("GPS00004.GPX - No GPS Time found!", m.txtStats.Text)
                  ' Opening with FileShare.None succeeds only if the program has closed its
                  ' handles to both files.
                  File.Open(noTime, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
                  File.Open(badTime, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
                  ' The label opens the last log found.
                  Raise(m.lblLogsStat, "OnClick", EventArgs.Empty)
                  ' The six points of the test log are loaded, and the file opened is the day's
                  ' last node.
                  Assert.Equal(6, m.MKGPX.trk.trkseg.trkpt.Length)
                  Assert.Equal(day.Nodes(day.Nodes.Count - 1).Name, m.CurrentGPXFile)
              End Sub)
        ' The temporary logs tree is removed with everything in it.
        Directory.Delete(root, True)
    End Sub

End Class
