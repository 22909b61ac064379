Imports MK_GPXTool

''' <summary>
''' Drives the grid window through the main window's toolbar and checks four things: its rows and
''' decoded flag columns, how row selection feeds the common time and the Player's title, the value
''' picker, and CSV export.
''' </summary>
Public Class GridViewTests

    ''' <summary>
    ''' The toolbar click opens the default grid window. Pump lets it show before the caller reads
    ''' it, and Forms.GridView is that same default instance.
    ''' </summary>
    Private Shared Function OpenGrid(ByVal m As Main) As GridView
        m.tsbOpenGridView.PerformClick()
        Pump()
        Return Forms.GridView
    End Function

    ''' <summary>
    ''' Finds the column by the header's position in Main.DataValueNames. This only works while the
    ''' grid shows every value in that order, as after a start without saved configuration. A header
    ''' that is not in the list gives index -1 and fails.
    ''' </summary>
    Private Shared Function Cell(ByVal grid As GridView, ByVal row As Integer, ByVal header As String) As String
        Return grid.gView.Rows(row).Cells(Array.IndexOf(Forms.Main.DataValueNames, header)).Value
    End Function

    <Fact>
    Public Sub TheGridShowsEveryPointWithTheFlagsDecoded()
        RunUI(Sub()
                  Dim grid As GridView = OpenGrid(StartWithLog())
                  Assert.True(grid.Visible)
                  ' Six rows, one per track point of the test log. The column count is that of a
                  ' start without saved configuration, which selects every value.
                  Assert.Equal(6, grid.gView.Rows.Count)
                  Assert.Equal(39, grid.gView.Columns.Count)
                  Assert.True(grid.tsbExportCSV.Enabled)
                  Assert.Equal("31,30,32,29,0,0,0,0,0,0,0,0", Cell(grid, 0, "MotorCurrent"))
                  ' The "(Text)" columns hold the flags and error code turned into words. Row 3 is
                  ' the point whose error code differs from row 0's.
                  Assert.Equal("Position Hold, GPS OK", Cell(grid, 0, "NCFlag(Text)"))
                  Assert.Equal("Motor Run, Fly, Alt Hold", Cell(grid, 0, "FCFlags2(Text)"))
                  Assert.Equal("No Error", Cell(grid, 0, "ErrorCode(Text)"))
                  Assert.Equal("RC Signal lost", Cell(grid, 3, "ErrorCode(Text)"))
              End Sub)
    End Sub

    <Fact>
    Public Sub OneSelectedRowSetsTheCommonTimeAndSeveralSetTheRange()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  Dim grid As GridView = OpenGrid(m)
                  m.tsbPlayer.PerformClick()
                  ' One selected row makes its index the common time. Index 4 gives SyncTime 4,
                  ' and the Player counts from one, so its title reads #5/6.
                  grid.gView.Rows(4).Selected = True
                  Assert.Equal(4L, m.SyncTime(m))
                  Assert.Equal("Player - Trackpoint #5/6", Forms.Player.Text)
                  ' Adding row 2 makes a multi-row selection. firstselected and lastselected hold
                  ' its lowest and highest indexes (2 and 4), and the title shows them one-based
                  ' as 3-5.
                  grid.gView.Rows(2).Selected = True
                  Assert.Equal(2L, grid.firstselected)
                  Assert.Equal(4L, grid.lastselected)
                  Assert.StartsWith("Player - Trackpoint #5/3-5", Forms.Player.Text)
                  ' A unit change rebuilds the grid; the range stays and its rows are selected again.
                  m.INCHToolStripMenuItem.PerformClick()
                  ' SelectedRows is sorted before comparing, so only the set of rows is checked,
                  ' not their order.
                  Assert.Equal({2, 3, 4}, grid.gView.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i))
                  Assert.Equal(2L, grid.firstselected)
                  Assert.Equal(4L, grid.lastselected)
                  Assert.StartsWith("Player - Trackpoint #5/3-5", Forms.Player.Text)
                  grid.gView.ClearSelection()
                  grid.gView.Rows(1).Selected = True
                  ' With only one row selected again, both range bounds go back to zero and that
                  ' row drives the common time.
                  Assert.Equal(0L, grid.firstselected + grid.lastselected)
                  Assert.Equal(1L, m.SyncTime(m))
              End Sub)
    End Sub

    <Fact>
    Public Sub ATimeSetElsewhereSelectsItsRowAndShowsIt()
        Dim log As String = LongLog()
        RunUI(Sub()
                  Dim m As Main = StartWithLog(log)
                  Dim grid As GridView = OpenGrid(m)
                  ' Of two times set in a row, only the last one leaves its row selected; row 30
                  ' is deselected.
                  m.SyncTime(Forms.Player) = 30
                  m.SyncTime(Forms.Player) = 50
                  Pump()
                  Assert.Equal({50}, grid.gView.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index))
                  Dim shown As Rectangle = grid.gView.GetRowDisplayRectangle(50, False)
                  ' Row 50 must lie fully in view, between the bottom of the column headers and
                  ' the client height less one row, so the grid has scrolled to it.
                  Assert.InRange(shown.Top, grid.gView.ColumnHeadersHeight, grid.gView.ClientSize.Height - shown.Height)
                  ' A grid without columns has no rows to select.
                  grid.tsbSelectValues.PerformClick()
                  Forms.GridViewValues.btnNone.PerformClick()
                  Forms.GridViewValues.OK_Button.PerformClick()
                  ' With no columns left, setting a time elsewhere still reaches Main's common
                  ' time.
                  m.SyncTime(Forms.Player) = 10
                  Assert.Equal(10L, m.SyncTime(m))
              End Sub)
        ' Deleted after RunUI returns, when the test's windows have already been disposed.
        File.Delete(log)
    End Sub

    <Fact>
    Public Sub TheValuePickerChoosesTheColumnsAndExportWritesThem()
        ' GetTempFileName creates an empty file, and ExportCSV writes over it.
        Dim csv As String = Path.GetTempFileName()
        RunUI(Sub()
                  Dim grid As GridView = OpenGrid(StartWithLog())
                  grid.tsbSelectValues.PerformClick()
                  Dim picker = Forms.GridViewValues
                  picker.btnNone.PerformClick()
                  ' Items are found by their Name key, not by the text they show.
                  picker.lwAvail.Items.Find("33", False)(0).Selected = True
                  picker.lwAvail.Items.Find("29", False)(0).Selected = True
                  picker.btnAdd.PerformClick()
                  picker.OK_Button.PerformClick()
                  Assert.False(picker.Visible)
                  Assert.Equal({"Servo", "ErrorCode"}, grid.gView.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
                  ' The program's exit is not held up.
                  Dim closing As New FormClosingEventArgs(CloseReason.ApplicationExitCall, False)
                  Raise(picker, "OnFormClosing", closing)
                  Assert.False(closing.Cancel)
                  ' ExportCSV is called directly, which avoids the save dialog.
                  grid.ExportCSV(csv)
              End Sub)
        Dim lines() As String = File.ReadAllLines(csv)
        ' One header line plus one line per track point, six in all. Fields are separated by
        ' semicolons.
        Assert.Equal(7, lines.Length)
        Assert.Equal("Servo;ErrorCode", lines(0))
        ' lines(4) is the fourth data line, grid row 3. The CSV holds the raw error value 007,
        ' where the grid's text column reads "RC Signal lost".
        Assert.Equal("153,128,0;007", lines(4))
        File.Delete(csv)
    End Sub

End Class
