' Scans a chosen folder for dated log subfolders and shows what it finds as a tree of years,
' months, days and GPX logs. ParseLogDir fills the shared LogFiles array, and UpdateTVLog then
' draws that array through AddNodes and GetFirstYear, so the scan must run first. Each node's Name
' carries what later clicks need: a day's folder name, a log's full path, or "NOGPX". While the
' tree is rebuilt, the isUpdatingTV flag makes selection events do nothing.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub TVLog_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVLog.NodeMouseClick
        ' Only the first root node reacts, because UpdateTVLog always adds "Reload/Select..."
        ' first. A left click rescans the last chosen folder, but only after an earlier scan has
        ' filled LogFiles.
        If (e.Node.Level = 0) And (e.Node.Index < 1) Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                'left clicked
                If LogFiles IsNot Nothing Then
                    ParseLogDir(Me.FBDlog.SelectedPath)
                    UpdateTVLog()
                End If
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                'user likes to select a path
                Dim result As DialogResult = Me.FBDlog.ShowDialog(Me)
                If result = System.Windows.Forms.DialogResult.OK Then
                    ParseLogDir(Me.FBDlog.SelectedPath)
                    UpdateTVLog()
                End If
            End If
        End If
    End Sub
    Private Sub TVLog_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVLog.AfterSelect
        ' Rebuilding the tree selects nodes on its own, which must not open anything.
        If isUpdatingTV Then Exit Sub
        ' Day nodes are named after their folder, log nodes after the log's full path.
        If e.Node.Level = 2 Then
            ShowTimesOfDir(e.Node.Name)
        ElseIf e.Node.Level = 3 And e.Node.Name <> "NOGPX" Then
            LoadGPXFile(e.Node.Name)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds LogFiles from nothing, one entry per qualifying subfolder. The status reset timer
    ''' is off while this runs so the parsing text stays visible.
    ''' </summary>
    Private Sub ParseLogDir(ByVal path As String)
        lastname = ""
        TimerResetStatusText.Enabled = False
        tslblStatus.Text = "Parsing log directory"
        tsPb.Value = 0 : tsPb.Maximum = 100 : tsPb.Visible = True
        LogFiles = Nothing
        Try
            ' On Cancel the method returns with LogFiles still Nothing, so the following
            ' UpdateTVLog leaves the tree as it was.
            Do Until path <> "" And System.IO.Directory.Exists(path)
                If MsgBox("Can not access or find directory:" & vbCrLf & FBDlog.SelectedPath, MsgBoxStyle.RetryCancel, "MK GPXTool error") = MsgBoxResult.Cancel Then
                    TimerResetStatusText.Enabled = True
                    Exit Sub
                End If
            Loop
            Dim di As New System.IO.DirectoryInfo(path)
            Dim subdirs() As System.IO.DirectoryInfo = di.GetDirectories("*.*")
            Dim count As Integer = 0
            For Each subdir As System.IO.DirectoryInfo In subdirs
                ' Percentage of subfolders as a fraction of the total, e.g. 4 subfolders at position
                ' 2 give 100 / 4 * 2 = 50.
                tsPb.Value = CInt(100 / subdirs.Length * Array.IndexOf(subdirs, subdir))
                ' A subfolder counts only if it has a GPX folder and an eight-digit date name.
                ' Skipped folders leave no gaps, since count grows only on a match and the array
                ' is grown by one each time.
                If System.IO.Directory.Exists(subdir.FullName & "\GPX") And IsDateDir(subdir.FullName) Then
                    'assume datadir
                    ReDim Preserve LogFiles(count)
                    LogFiles(count).dir = subdir.Name
                    'check now for GPX files
                    Dim MyFiles() As String = System.IO.Directory.GetFiles(subdir.FullName & "\GPX", "*.GPX")
                    ' An empty GPX folder gets one placeholder entry, so logfile(0) always exists
                    ' when UpdateTVLog and AddNodes read it.
                    If MyFiles.Length = 0 Then
                        ReDim LogFiles(count).logfile(0)
                        LogFiles(count).logfile(0) = "No GPX files found!"
                    Else
                        ReDim LogFiles(count).logfile(MyFiles.Length - 1)
                        For i As Integer = 0 To MyFiles.Length - 1
                            LogFiles(count).logfile(i) = MyFiles(i)
                        Next
                    End If
                    count += 1
                End If
            Next
        Catch ex As Exception
            ' Any scan failure ends the whole application after the message.
            MsgBox("A problem occured parsing the log directory, please check for consistency!" & vbCrLf & ex.Message.ToString, MsgBoxStyle.Critical)
            End
        End Try
        TimerResetStatusText.Enabled = True
    End Sub
    ''' <summary>
    ''' Reformats the last path segment as year-month-day before testing it. For example, "20120315"
    ''' becomes "2012-03-15" and passes, while "20121345" fails on month 13.
    ''' </summary>
    Private Function IsDateDir(ByVal dirname As String) As Boolean
        'only interested in the last dirname:
        dirname = dirname.Substring(Math.Max(dirname.LastIndexOf("\"), dirname.LastIndexOf("/")) + 1)
        If dirname.Length <> 8 Then Return False
        dirname = dirname.Substring(0, 4) & "-" & dirname.Substring(4, 2) & "-" & dirname.Substring(6, 2)
        If IsDate(dirname) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Draws LogFiles as years, then months, then days, then logs, from the earliest logged year to
    ''' the current year. Months and years without any folders are left out.
    ''' </summary>
    Private Sub UpdateTVLog()
        If LogFiles Is Nothing Then Exit Sub
        Dim count As Long
        isUpdatingTV = True
        Try
            With TVLog
                For Each it As MK_GPXTool.Main._LOGDIR In LogFiles
                    ' The placeholder entry of an empty GPX folder is no log and adds nothing.
                    If it.logfile(0) <> "No GPX files found!" Then count += it.logfile.Length
                Next
                .SuspendLayout()
                TVLog.Nodes.Clear()
                TVLog.Nodes.Add("0", "Reload/Select...", 0)
                lblLogsStat.Text = "0 dirs / 0 logs"
                lblLogsStat.Text = "(" & LogFiles.Length & " dirs / " & count & " logs)"
                Dim yr As Integer = CInt(GetFirstYear)
                Dim tNode As New TreeNode
                For y As Integer = yr To Now.Year
                    Dim added As Boolean = False
                    ' Holds indexes 0 to 12, so months index it directly and slot 0 stays unused.
                    Dim tNodeAr(12) As TreeNode
                    For m As Integer = 1 To 12
                        tNode = Me.AddNodes(y, m)
                        If Not tNode Is Nothing Then
                            tNodeAr(m) = tNode
                            added = True
                        End If
                    Next
                    ' A year node is added only when it has months, so the last root node is
                    ' always this year when its months are attached below.
                    If added Then TVLog.Nodes.Add("2", y.ToString, 1, 1)
                    For m As Integer = 1 To 12
                        If Not tNodeAr(m) Is Nothing Then _
                            TVLog.Nodes(TVLog.Nodes.Count - 1).Nodes.Add(tNodeAr(m))
                    Next
                Next

                .ResumeLayout()
            End With
            Application.DoEvents()
        Catch ex As Exception
            MsgBox("Error while creating Treeview" & vbCrLf & "Error:" & vbCrLf & ex.Message)
        End Try
        ' Cleared even after an error, because the Catch above does not rethrow.
        isUpdatingTV = False
    End Sub
    ''' <summary>
    ''' Returns a month node with every day folder of that month and its logs, or Nothing if no
    ''' folder matches. lastname ends as the key of the last log node added.
    ''' </summary>
    Private Function AddNodes(ByVal year As Integer, ByVal month As Integer) As TreeNode
        Dim tNode As New TreeNode
        Dim added As Boolean = False
        tNode.Text = CStr(month)
        tNode.ImageIndex = 1 : tNode.SelectedImageIndex = 1 : tNode.Name = "3"
        For idir = 0 To LogFiles.Length - 1
            Dim dt As String = LogFiles(idir).dir.Substring(0, 4)
            ' The string parts are compared to numbers as numbers, so "03" equals month 3.
            If dt <> year Then Continue For
            Dim mt As String = LogFiles(idir).dir.Substring(4, 2)
            If mt <> month Then Continue For
            added = True
            Dim d As String = LogFiles(idir).dir.Substring(6, 2)
            Dim dte As New Date(CInt(dt), CInt(mt), CInt(d))

            tNode.Nodes.Add(LogFiles(idir).dir, dte.ToShortDateString, 1, 1)
            For ilog As Integer = 0 To LogFiles(idir).logfile.Length - 1
                If LogFiles(idir).logfile(ilog) <> "No GPX files found!" Then
                    lastname = LogFiles(idir).logfile(ilog)
                    ' Log nodes are keyed by full path for LoadGPXFile. The shown text drops the
                    ' extension and every "GPS", so "GPS_0001.GPX" shows as "_0001".
                    tNode.Nodes(tNode.Nodes.Count - 1).Nodes.Add(lastname, System.IO.Path.GetFileNameWithoutExtension(LogFiles(idir).logfile(ilog)).Replace("GPS", ""), 2, 3)
                Else
                    lastname = "NOGPX"
                    tNode.Nodes(tNode.Nodes.Count - 1).Nodes.Add(lastname, "No GPX files found!", 2, 2)
                End If
            Next
        Next
        If added = False Then Return Nothing
        Return tNode
    End Function
    ''' <summary>
    ''' Returns the smallest year prefix among the folders, for example "2011" for folders from 2011
    ''' and 2013. LogFiles is never an empty array here, since ParseLogDir leaves it Nothing when no
    ''' folder matches.
    ''' </summary>
    Private Function GetFirstYear() As String
        Dim yr As Integer = 9999
        For idir = 0 To LogFiles.Length - 1
            Dim dt As String = LogFiles(idir).dir.Substring(0, 4)
            If dt < yr Then yr = CInt(dt)
        Next
        Return CStr(yr)
    End Function


End Class
