Imports MK_GPXTool

Public Class MainWindowTests

    <Fact>
    Public Sub StartCreatesTheGraphViewsAndLoadsTheDefaultConfiguration()
        RunUI(Sub()
                  Dim m As Main = StartMain()
                  Assert.True(m.Visible)
                  For i As Integer = 0 To 9
                      Assert.Equal(i, m._graphView(i).Index)
                  Next
                  Assert.Equal(10, m._graphValues(10).Index)
                  Assert.False(m.isLoading)
                  ' Without a saved configuration: every grid value and the default graph values.
                  Assert.Equal(m.DataValueNames.Length, Forms.GridViewValues.lwSel.Items.Count)
                  Assert.Equal({"4", "12", "60"}, m._graphValues(0).lwSel.Items.Cast(Of ListViewItem).Select(Function(it) it.Name))
                  Assert.Equal(20, m._graphValues(10).lwSel.Items.Count)
              End Sub)
    End Sub

End Class
