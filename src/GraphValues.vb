''' <summary>
''' A dialog for choosing which entries one graph view plots: two list views hold the available and
''' selected entries, and the buttons move items between them or refill both lists. Index selects
''' the target, where 0–9 are the value graph views in Main._graphView and 10 is the flags view. OK,
''' or a close by the user, pushes the name and choice to the target's refresh and hides the dialog
''' rather than disposing it. InitValues, btnDefault and btnNone fill the lists from
''' Main.GraphValuesNames or Main.GraphFlagsNames depending on Index.
''' </summary>
Public Class GraphValues
    Public Index As Integer
    Friend Sub OK_Button_Click() Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        If Index < 10 Then
            Main._graphView(Index).GVName = txtGraphName.Text
            ' Because & binds more loosely than +, Index + 1 is summed first, so Index 2 named
            ' "Alt" gives the title "GraphView 3 (Alt)".
            Main._graphView(Index).Text = "GraphView " & Index + 1 & " (" & txtGraphName.Text & ")"
            Main._graphView(Index).UpdateGraph(True, True, False)
            ' Indexes 0–8 get the menu text "&1:" to "&9:", making that digit the keyboard
            ' accelerator; Index 9 gets "1&0:", so the 0 of 10 is the underlined key.
            If Index < 9 Then
                Main.GraphViewsMst.Items(Index).Text = "&" & Index + 1 & ": " & Main._graphView(Index).GVName
                Main.OpenNewGraphViewToolStripMenuItem.DropDownItems(Index).Text = "&" & Index + 1 & ": " & Main._graphView(Index).GVName
            Else
                Main.GraphViewsMst.Items(Index).Text = "1&0: " & Main._graphView(Index).GVName
                Main.OpenNewGraphViewToolStripMenuItem.DropDownItems(Index).Text = "1&0: " & Main._graphView(Index).GVName
            End If
        Else
            ' Index 10 and above update the flags view instead, and the name box plays no part
            ' there.
            GraphViewFlags.UpdateGraph(False, False, False)
        End If
        Me.Visible = False
    End Sub

    Public Sub InitValues()
        ' Value items are keyed by their position as a string, and flag items by the flag name
        ' itself.
        If Index < 10 Then
            For i = 0 To Main.GraphValuesNames.Length - 1
                lwSel.Items.Add(i.ToString, Main.GraphValuesNames(i), 0)
            Next
        Else
            For i = 0 To Main.GraphFlagsNames.Length - 1
                lwSel.Items.Add(Main.GraphFlagsNames(i), Main.GraphFlagsNames(i), i)
            Next
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The selection is copied first: removing items while walking SelectedItems skips or
        ' overruns entries under Mono.
        Dim Item As ListViewItem
        ' Adding stops once 12 or more values are selected on a value view; the check runs once,
        ' before the loop, so every item chosen in a single click is moved together.
        If lwSel.Items.Count > 11 And Index < 10 Then Exit Sub
        For Each Item In lwAvail.SelectedItems.Cast(Of ListViewItem).ToArray
            ' Name and Text are set again on the clone so it keeps the same key that btnDefault
            ' and btnNone give items.
            lwSel.Items.Add(Item.Clone)
            lwSel.Items(lwSel.Items.Count - 1).Name = Item.Name
            lwSel.Items(lwSel.Items.Count - 1).Text = Item.Text
            Item.Remove()
        Next Item
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim Item As ListViewItem
        ' The selection is copied to an array first, as in btnAdd, so that Remove does not change
        ' the collection being walked.
        For Each Item In lwSel.SelectedItems.Cast(Of ListViewItem).ToArray
            lwAvail.Items.Add(Item.Clone)
            lwAvail.Items(lwAvail.Items.Count - 1).Name = Item.Name
            lwAvail.Items(lwAvail.Items.Count - 1).Text = Item.Text
            Item.Remove()
        Next Item
    End Sub

    Private Sub GraphValues_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into hiding; the program's exit or a shutdown goes on.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        ' Closing is cancelled and routed through OK, so the form is only hidden and can be shown
        ' again; closing it by hand applies the choice.
        e.Cancel = True
        OK_Button_Click()
    End Sub

    Public Sub ClearItems()
        lwAvail.Items.Clear()
        lwSel.Items.Clear()
    End Sub

    Public Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        Dim ValuesDefault() As Integer = {}
        Dim FlagsDefault() As String = {}
        Dim isDefault As Boolean
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        lwAvail.Items.Clear()
        lwSel.Items.Clear()


        ' Each value view has its own default list of positions into Main.GraphValuesNames; the
        ' flags view uses flag names.
        Select Case Index
            Case 0
                ValuesDefault = {4, 12, 60}
            Case 1
                ValuesDefault = {3, 4}
            Case 2
                ValuesDefault = {15}
            Case 3
                ValuesDefault = {9, 10}
            Case 4
                ValuesDefault = {11}
            Case 5
                ValuesDefault = {7}
            Case 6
                ValuesDefault = {5, 4}
            Case 7
                ValuesDefault = {57, 58, 59}
            Case 8
                ValuesDefault = {22, 23, 24, 25}
            Case 9
                ValuesDefault = {34, 35, 36, 37}
            Case 10
                FlagsDefault = {"Start", "Motor Run", "Fly", "Free", "Manual Control", "Carefree", "Alt Hold", "Position Hold", "Coming Home", "Target Reached", "GPS OK", "Calibrate", "Vario trim up", "Vario trim down", "ErrorCode", "LowBat", "Failsafe", "Emerg. Landing", "Range Limit", "No Serial Link"}
        End Select
        isDefault = False
        ' For Index 1, the defaults {3, 4} put items keyed "3" and "4" into lwSel, and the loop
        ' below puts every other position (0, 1, 2, 5, …) into lwAvail.
        ClearItems()
        If Index < 10 Then
            For k = 0 To ValuesDefault.Length - 1
                lwSel.Items.Add(ValuesDefault(k).ToString, Main.GraphValuesNames(ValuesDefault(k)), ValuesDefault(k))
            Next
            For j = 0 To Main.GraphValuesNames.Length - 1
                ' Each default is turned into a string and compared with j, which works as a
                ' numeric comparison because Option Strict is off.
                For Each z As String In ValuesDefault
                    If z = j Then
                        isDefault = True
                        Exit For
                    End If
                Next
                If Not isDefault Then
                    lwAvail.Items.Add(j.ToString, Main.GraphValuesNames(j), j)
                End If
                ' The flag is reset after each name, so that one match does not hide the names
                ' after it.
                isDefault = False
            Next
        Else
            For k = 0 To FlagsDefault.Length - 1
                ' Selected flags all use image 0, while available flags use their position as the
                ' image index.
                lwSel.Items.Add(FlagsDefault(k), FlagsDefault(k), 0).Text = FlagsDefault(k)
            Next
            For l = 0 To Main.GraphFlagsNames.Length - 1
                For Each z As String In FlagsDefault
                    If z = Main.GraphFlagsNames(l) Then
                        isDefault = True
                        Exit For
                    End If
                Next
                If Not isDefault Then
                    lwAvail.Items.Add(Main.GraphFlagsNames(l), Main.GraphFlagsNames(l), l)
                End If
                isDefault = False
            Next
        End If
    End Sub

    Public Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        Dim i As Integer, j As Integer

        lwSel.Items.Clear()
        lwAvail.Items.Clear()
        If Index < 10 Then
            For i = 0 To Main.GraphValuesNames.Length - 1
                lwAvail.Items.Add(i.ToString, Main.GraphValuesNames(i), i)
            Next
        Else
            For j = 0 To Main.GraphFlagsNames.Length - 1
                lwAvail.Items.Add(j.ToString, Main.GraphFlagsNames(j), j)
                ' The key is replaced by the flag name so that these items match the keys that
                ' btnDefault gives flags.
                lwAvail.Items(lwAvail.Items.Count - 1).Name = Main.GraphFlagsNames(j)
            Next
        End If
    End Sub

    Private Sub GraphValues_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The flags view has no name to edit, since its OK branch never reads txtGraphName.
        If Index = 10 Then txtGraphName.Enabled = False
    End Sub
End Class
