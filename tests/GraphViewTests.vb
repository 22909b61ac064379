Imports MK_GPXTool

''' <summary>
''' Tests of the graph windows, the value picker and the flags graph, which share one common time
''' (SyncTime) with the grid view.
''' </summary>
Public Class GraphViewTests

    <Fact>
    Public Sub AGraphViewOpensAtItsStoredPlaceAndIsMarkedOpen()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  ' Index 2 is the third graph view, the one GW3 opens, and it must take this
                  ' stored place and size.
                  m.MKGraphPos(2) = New Point(40, 50)
                  m.MKGraphSiz(2) = New Size(500, 300)
                  m.ToolStripMenuItemGW3.PerformClick()
                  Pump()
                  Assert.True(m._graphView(2).Visible)
                  Assert.Equal(New Rectangle(40, 50, 500, 300), m._graphView(2).Bounds)
                  ' Open views are shown in bold in the views menu; closed ones are not.
                  Assert.True(m.GraphViewsMst.Items(2).Font.Bold)
                  Assert.False(m.GraphViewsMst.Items(3).Font.Bold)
                  ' The toolbar button shows the views menu, from which the fourth view is opened.
                  m.tsbOpenGraphView.PerformClick()
                  Assert.True(m.GraphViewsMst.Visible)
                  m.ToolStripMenuItem4.PerformClick()
                  Assert.True(m._graphView(3).Visible)
                  ' A shutdown is not held up.
                  Dim closing As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
                  Raise(m._graphView(3), "OnFormClosing", closing)
                  Assert.False(closing.Cancel)
                  m.CloseAllToolStripMenuItem.PerformClick()
                  ' Close all hides the views; the entry in _graphView is still there to be
                  ' checked.
                  Assert.False(m._graphView(2).Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub AClickInAGraphSetsTheCommonTimeAndTheOthersFollow()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  m.ToolStripMenuItemGW1.PerformClick()
                  ' The grid is opened so the test can check that its row selection follows a
                  ' click in the graph.
                  m.tsbOpenGridView.PerformClick()
                  Pump()
                  Dim g As GraphView = m._graphView(0)
                  g.tsbFitX.PerformClick()
                  Pump()
                  ' Fit x spreads the six points over the width.
                  Dim pointWidth As Double = (g.pbGraph.Width - 5) / 6
                  Mouse(g.pbGraph, "OnMouseDown", MouseButtons.Left, CInt(pointWidth * 4), 10)
                  ' The click sets the common time, and the grid selects the row of that point.
                  Assert.Equal(4L, m.SyncTime(m))
                  Assert.True(Forms.GridView.gView.Rows(4).Selected)
                  ' A click far right of the box is clamped to the last point, index 5.
                  Mouse(g.pbGraph, "OnMouseDown", MouseButtons.Left, g.pbGraph.Width * 2, 10)
                  Assert.Equal(5L, m.SyncTime(m))
                  Mouse(g.pbGraph, "OnMouseUp", MouseButtons.Left, g.pbGraph.Width * 2, 10)
                  ' On release, the time marker pTime is moved to point 5's x, give or take a few
                  ' pixels for its own width.
                  Assert.InRange(g.pTime.Left, g.pbGraph.Left + CInt(5 * pointWidth) - 8, g.pbGraph.Left + CInt(5 * pointWidth) + 2)
              End Sub)
    End Sub

    <Fact>
    Public Sub TheValuePickerTakesAtMostTwelveValuesAndNamesTheGraph()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  m.ToolStripMenuItemGW1.PerformClick()
                  m._graphView(0).tsbSelectValues.PerformClick()
                  Dim picker As GraphValues = m._graphValues(0)
                  ' Clearing the selection first lets exactly twelve values be added.
                  picker.btnNone.PerformClick()
                  For i As Integer = 0 To 11
                      picker.lwAvail.Items(i).Selected = True
                  Next
                  picker.btnAdd.PerformClick()
                  Assert.Equal(12, picker.lwSel.Items.Count)
                  ' A thirteenth value is not taken.
                  picker.lwAvail.Items(0).Selected = True
                  picker.btnAdd.PerformClick()
                  Assert.Equal(12, picker.lwSel.Items.Count)
                  ' Default restores the three standard values in this order.
                  picker.btnDefault.PerformClick()
                  Assert.Equal({"Altitude", "Watt", "RCStick4"}, picker.lwSel.Items.Cast(Of ListViewItem).Select(Function(it) it.Text))
                  ' Removing the selected middle value (Watt) leaves two.
                  picker.lwSel.Items(1).Selected = True
                  picker.btnRemove.PerformClick()
                  Assert.Equal(2, picker.lwSel.Items.Count)
                  picker.txtGraphName.Text = "Height"
                  ' On OK, the name goes into the view's title and into its views-menu entry,
                  ' whose ampersand makes 1 the menu access key.
                  picker.OK_Button.PerformClick()
                  Assert.Equal("GraphView 1 (Height)", m._graphView(0).Text)
                  Assert.Equal("&1: Height", m.GraphViewsMst.Items(0).Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub AClickOnAFlagRowSetsTheTimeAndScrollsTheGridToThatFlag()
        RunUI(Sub()
                  Dim m As Main = StartWithLog()
                  m.tsbOpenGridView.PerformClick()
                  m.tsbStatusFlagsGraph.PerformClick()
                  Pump()
                  Dim flags As GraphViewFlags = Forms.GraphViewFlags
                  ' The flags graph draws one 10 px row for each name in GraphFlagsNames, so the
                  ' row index gives the y of the error row.
                  Dim errorRow As Integer = Array.IndexOf(m.GraphFlagsNames, "ErrorCode")
                  ' Cells are 7 px wide; point 3 holds error 7.
                  Mouse(flags.pbGraph, "OnMouseDown", MouseButtons.Left, 3 * 7 + 2, errorRow * 10 + 4)
                  ' Pressing on a flag cell sets the common time to that cell's point.
                  Assert.Equal(3L, m.SyncTime(m))
                  Mouse(flags.pbGraph, "OnMouseUp", MouseButtons.Left, 3 * 7 + 2, errorRow * 10 + 4)
                  ' On release, the grid scrolls to the text column of the error code.
                  Assert.Equal(Array.IndexOf(m.DataValueNames, "ErrorCode(Text)"), Forms.GridView.gView.FirstDisplayedScrollingColumnIndex)
                  Mouse(flags.pbGraph, "OnMouseMove", MouseButtons.None, 3 * 7 + 2, errorRow * 10 + 4)
                  ' Hovering over the cell shows the text for error 7.
                  Assert.Equal("RC Signal lost", flags.lblErrorCode.Text)
                  ' Without the text column the grid shows the flag's value column.
                  Forms.GridView.tsbSelectValues.PerformClick()
                  Forms.GridViewValues.lwSel.Items(Array.IndexOf(m.DataValueNames, "ErrorCode(Text)")).Selected = True
                  Forms.GridViewValues.btnRemove.PerformClick()
                  Forms.GridViewValues.OK_Button.PerformClick()
                  ' Resetting the scroll first proves that the next release scrolls the grid
                  ' again.
                  Forms.GridView.gView.FirstDisplayedScrollingColumnIndex = 0
                  Mouse(flags.pbGraph, "OnMouseUp", MouseButtons.Left, 3 * 7 + 2, errorRow * 10 + 4)
                  ' With the text column removed, the grid scrolls to the ErrorCode value column
                  ' instead.
                  Assert.Equal(Array.IndexOf(m.DataValueNames, "ErrorCode"), Forms.GridView.gView.FirstDisplayedScrollingColumnIndex)
              End Sub)
    End Sub

    <Fact>
    Public Sub FlagPointNumbersStartAtTheFirstSelectedPoint()
        ' LongLog writes a temporary log that is deleted after the run.
        Dim log As String = LongLog()
        RunUI(Sub()
                  Dim m As Main = StartWithLog(log)
                  m.tsbOpenGridView.PerformClick()
                  m.tsbStatusFlagsGraph.PerformClick()
                  Pump()
                  Forms.GridView.gView.Rows(59).Selected = True
                  ' Rows 10 and 59 are selected, so the flags strip starts drawing at point index
                  ' 10.
                  Forms.GridView.gView.Rows(10).Selected = True
                  Dim strip As Bitmap = Forms.GraphViewFlags.pbT.Image
                  ' inked tells whether any pixel of the strip is not transparent in the 14 px
                  ' band that starts at x0, over the full height of the strip.
                  Dim inked = Function(x0 As Integer) Enumerable.Range(x0, 14).Any(Function(x) Enumerable.Range(0, strip.Height).Any(Function(y) strip.GetPixel(x, y).A > 0))
                  ' Point 41 (index 40) is the 31st drawn point, 30 cells of 7 px from the left; its
                  ' label ends there.
                  Assert.True(inked(30 * 7 - 13))
                  ' The band from 267 to 280 px is where the label of point 41 would end if
                  ' drawing started at the first point of the log; it must stay empty.
                  Assert.False(inked(40 * 7 - 13))
              End Sub)
        File.Delete(log)
    End Sub

    <Fact>
    Public Sub FitXDrawsATrackWithManyMorePointsThanPixels()
        ' 1200 points in a view 150 px wide puts many points on each pixel.
        Dim log As String = LongLog(1200)
        RunUI(Sub()
                  Dim m As Main = StartWithLog(log)
                  m.ToolStripMenuItemGW1.PerformClick()
                  Dim g As GraphView = m._graphView(0)
                  g.Width = 150
                  ' The UI is pumped so the resized view is laid out and drawn before fitting.
                  Pump(1500)
                  g.tsbFitX.PerformClick()
                  ' After the fit, the drawn bitmap is as wide as the box, not one column for each
                  ' point.
                  Assert.Equal(g.pbGraph.Width, g.pbGraph.Image.Width)
              End Sub)
        File.Delete(log)
    End Sub

End Class
