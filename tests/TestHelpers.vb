Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports MK_GPXTool

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program runs on one UI thread, and Mono hands asynchronous results (a map image) to the
''' first one: every test runs on one such thread, each starting with new default windows.
''' </summary>
Friend Module TestHelpers
    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    Private uiThread As Thread

    Friend ReadOnly Property Forms As Global.MK_GPXTool.My.MyProject.MyForms
        Get
            Return Global.MK_GPXTool.My.MyProject.Forms
        End Get
    End Property

    Sub RunUI(ByVal test As Action)
        SyncLock work
            If uiThread Is Nothing Then
                uiThread = New Thread(Sub()
                                          ' An error in an event handler fails the test instead of showing a dialog.
                                          Try
                                              Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                          Catch ex As InvalidOperationException
                                          End Try
                                          Do
                                              work.Take().Invoke()
                                          Loop
                                      End Sub)
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.IsBackground = True
                uiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         test()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     Try
                         CloseForms()
                     Catch ex As Exception
                         If failure Is Nothing Then failure = ex
                     End Try
                     done.Set()
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("The test did not end in two minutes.")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Disposes the windows, so the next use of a default instance makes a new one.
    ''' </summary>
    Private Sub CloseForms()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            f.Dispose()
        Next
        For Each p In Forms.GetType.GetProperties
            If GetType(Form).IsAssignableFrom(p.PropertyType) Then p.SetValue(Forms, Nothing)
        Next
    End Sub

    Function DataFile(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function

    ''' <summary>
    ''' Starts the main window as the program does; keepConfig False starts without a saved
    ''' configuration.
    ''' </summary>
    Function StartMain(Optional ByVal keepConfig As Boolean = False) As Main
        If Not keepConfig Then
            For Each ini As String In Directory.GetFiles(Application.StartupPath, "MK_GPXTool*.ini")
                File.Delete(ini)
            Next
        End If
        Dim m As Main = Forms.Main
        m.Show()
        Pump()
        Return m
    End Function

    ''' <summary>
    ''' Starts the program with a log from data, or with a log at a full path such as LongLog's.
    ''' </summary>
    Function StartWithLog(Optional ByVal name As String = "flight.gpx") As Main
        Dim m As Main = StartMain()
        m.LoadGPXFile(DataFile(name))
        Pump()
        Return m
    End Function

    ''' <summary>
    ''' The test log's points copies times over; ten give 60 rows, more than the grid shows at once.
    ''' </summary>
    Function LongLog(Optional ByVal copies As Integer = 10) As String
        Dim text As String = File.ReadAllText(DataFile("flight.gpx"))
        Dim first As Integer = text.IndexOf("<trkpt ")
        Dim last As Integer = text.LastIndexOf("</trkpt>") + "</trkpt>".Length
        Dim log As String = Path.Combine(Path.GetTempPath(), "long-" & Guid.NewGuid.ToString("N") & ".gpx")
        File.WriteAllText(log, text.Substring(0, first) & String.Concat(Enumerable.Repeat(text.Substring(first, last - first), copies)) & text.Substring(last))
        Return log
    End Function

    ''' <summary>
    ''' Raises a mouse event (OnMouseDown, OnMouseUp, OnMouseMove) on a control as a user's mouse would.
    ''' </summary>
    Sub Mouse(ByVal control As Control, ByVal handler As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        Raise(control, handler, New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    Sub Raise(ByVal control As Object, ByVal handler As String, ByVal e As EventArgs)
        Dim method = control.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing)
        If method Is Nothing Then method = control.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        method.Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' Answers the next showing of a modal window as a user would: answer gets the window once
    ''' it is shown and returns True when it has answered. Disposing the returned timer stops
    ''' waiting.
    ''' </summary>
    Function AnswerWhenShown(ByVal answer As Func(Of Boolean)) As System.Windows.Forms.Timer
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   If answer() Then timer.Dispose()
                               End Sub
        timer.Start()
        Return timer
    End Function

    ''' <summary>
    ''' Closes a shown message box as its button would; for AnswerWhenShown.
    ''' </summary>
    Function CloseMessageBox() As Boolean
        Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible)
        If box Is Nothing Then Return False
        box.Close()
        Return True
    End Function

    ''' <summary>
    ''' Answers the next showing of a file dialog with file, as typing its name and pressing Open.
    ''' The dialog opens in the file's folder: Mono's dialog refuses any name while the folder it
    ''' was last in is gone.
    ''' </summary>
    Sub AnswerFileDialog(ByVal dialog As FileDialog, ByVal file As String)
        dialog.InitialDirectory = Path.GetDirectoryName(file)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
        AnswerWhenShown(Function()
                            Dim form As Form = field("form")
                            If form Is Nothing OrElse Not form.Visible Then Return False
                            CType(field("fileNameComboBox"), ComboBox).Text = file
                            CType(field("openSaveButton"), Button).PerformClick()
                            Return True
                        End Function)
    End Sub

    ''' <summary>
    ''' Lets the windows handle their messages and timers for ms milliseconds.
    ''' </summary>
    Sub Pump(Optional ByVal ms As Integer = 50, Optional ByVal done As Func(Of Boolean) = Nothing)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Now < until AndAlso (done Is Nothing OrElse Not done())
    End Sub
End Module
