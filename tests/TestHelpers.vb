Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports MK_GPXTool

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's windows are default instances, one set per thread: each test runs on a thread
''' of its own, so it starts with new windows, and disposes them at its end.
''' </summary>
Friend Module TestHelpers

    Friend ReadOnly Property Forms As Global.MK_GPXTool.My.MyProject.MyForms
        Get
            Return Global.MK_GPXTool.My.MyProject.Forms
        End Get
    End Property

    Sub RunUI(ByVal test As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    test()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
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

    Function StartWithLog(Optional ByVal name As String = "flight.gpx") As Main
        Dim m As Main = StartMain()
        m.LoadGPXFile(DataFile(name))
        Pump()
        Return m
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
