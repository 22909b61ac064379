' Stand-in for the parts of the Windows Media Player library (WMPLib) that the program calls:
' the player's controls and clock, the opened media and the playlist.
Imports System.IO
Imports AxWMPLib

Namespace WMPLib

    Public Class WMPControls
        Private ReadOnly player As AxWindowsMediaPlayer
        Private ReadOnly clock As New Diagnostics.Stopwatch
        Private startPosition As Double

        Friend Sub New(ByVal owner As AxWindowsMediaPlayer)
            player = owner
        End Sub

        Private ReadOnly Property duration As Double
            Get
                If player.currentMedia Is Nothing Then Return 0
                Return player.currentMedia.duration
            End Get
        End Property

        ''' <summary>
        ''' Seconds from the start; runs with real time while playing and stops at the duration.
        ''' </summary>
        Public Property currentPosition As Double
            Get
                Dim pos As Double = startPosition + clock.Elapsed.TotalSeconds
                If pos >= duration Then
                    clock.Reset()
                    startPosition = duration
                    Return duration
                End If
                Return pos
            End Get
            Set(ByVal value As Double)
                If value < 0 Then value = 0
                If value > duration Then value = duration
                startPosition = value
                If clock.IsRunning Then clock.Restart() Else clock.Reset()
            End Set
        End Property

        Public ReadOnly Property currentPositionString As String
            Get
                Return WMPMedia.ToTimeString(currentPosition)
            End Get
        End Property

        Public Sub play()
            If player.currentMedia Is Nothing Then Exit Sub
            If currentPosition >= duration Then startPosition = 0
            clock.Start()
        End Sub

        Public Sub pause()
            startPosition = currentPosition
            clock.Reset()
        End Sub

        Public Sub [stop]()
            clock.Reset()
            startPosition = 0
        End Sub
    End Class

    Public Class WMPMedia
        Public ReadOnly duration As Double

        ''' <summary>
        ''' Reads the duration from an AVI file's RIFF main header (microseconds per frame times
        ''' total frames); any other file gives 0.
        ''' </summary>
        Friend Sub New(ByVal file As String)
            Try
                Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim buffer(4095) As Byte
                    Dim count As Integer = fs.Read(buffer, 0, buffer.Length)
                    Dim text As String = System.Text.Encoding.ASCII.GetString(buffer, 0, count)
                    If Not text.StartsWith("RIFF") Or text.Substring(8, 4) <> "AVI " Then Exit Sub
                    Dim avih As Integer = text.IndexOf("avih")
                    If avih < 0 Or avih + 8 + 20 > count Then Exit Sub
                    Dim microSecPerFrame As UInteger = BitConverter.ToUInt32(buffer, avih + 8)
                    Dim totalFrames As UInteger = BitConverter.ToUInt32(buffer, avih + 8 + 16)
                    ' In this stub only an AVI main header yields a duration, so media in any
                    ' other format the real player can open still reports 0 here.
                    duration = CDbl(microSecPerFrame) * totalFrames / 1000000
                End Using
            Catch ex As Exception
                duration = 0
            End Try
        End Sub

        Public ReadOnly Property durationString As String
            Get
                Return ToTimeString(duration)
            End Get
        End Property

        Friend Shared Function ToTimeString(ByVal seconds As Double) As String
            Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Floor(seconds))
            Return String.Format("{0:00}:{1:00}", Math.Floor(t.TotalMinutes), t.Seconds)
        End Function
    End Class

    Public Class WMPPlaylist
        Private ReadOnly player As AxWindowsMediaPlayer

        Friend Sub New(ByVal owner As AxWindowsMediaPlayer)
            player = owner
        End Sub

        Public Sub clear()
            player.URL = ""
        End Sub
    End Class

End Namespace
