''' <summary>
''' Lets the user move data values between an available list and a selected list, and applies the
''' choice to GridView's grid. Each entry's key is its index in Main.DataValueNames as a string, its
''' text is the name, and its image index is the index. OK, or a close by the user, sets
''' GridView.suspend, clears the grid's columns, calls GridView.UpdateGrid, and then hides the form.
''' </summary>
Public Class GridViewValues

    ''' <summary>
    ''' The form is hidden rather than closed, so the lists keep their contents for the next
    ''' showing.
    ''' </summary>
    Private Sub OK_Button_Click() Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        GridView.suspend = True
        GridView.gView.Columns.Clear()
        GridView.UpdateGrid()
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Puts every name into the selected list without clearing it first, so a second call adds
    ''' duplicates.
    ''' </summary>
    Public Sub InitValues()
        For i As Integer = 0 To Main.DataValueNames.Length - 1
            lwSel.Items.Add(i.ToString, Main.DataValueNames(i), i)
        Next
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The selection is copied to an array first, because item.Remove changes SelectedItems
        ' while the loop runs.
        For Each item As ListViewItem In lwAvail.SelectedItems.Cast(Of ListViewItem).ToArray
            lwSel.Items.Add(item.Clone)
            ' The copy is given the source's Name, so its key carries over to the other list.
            lwSel.Items(lwSel.Items.Count - 1).Name = item.Name
            item.Remove()
        Next
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        For Each item As ListViewItem In lwSel.SelectedItems.Cast(Of ListViewItem).ToArray
            lwAvail.Items.Add(item.Clone)
            lwAvail.Items(lwAvail.Items.Count - 1).Name = item.Name
            item.Remove()
        Next
    End Sub

    Private Sub GridViewValues_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        ' Cancelling and then taking the OK path applies the choice and leaves the form hidden,
        ' not disposed.
        e.Cancel = True
        OK_Button_Click()
    End Sub

    ''' <summary>
    ''' Rebuilds both lists from Main.DataValueNames, with every name in the selected list.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        lwAvail.Items.Clear()
        lwSel.Items.Clear()
        For i As Integer = 0 To Main.DataValueNames.Length - 1
            lwSel.Items.Add(i.ToString, Main.DataValueNames(i), i)
        Next
    End Sub

    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        lwSel.Items.Clear()
        lwAvail.Items.Clear()
        For i As Integer = 0 To Main.DataValueNames.Length - 1
            lwAvail.Items.Add(i.ToString, Main.DataValueNames(i), i)
        Next
    End Sub

End Class
