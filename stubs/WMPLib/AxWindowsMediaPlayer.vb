' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer), which
' cannot be had here. It shows no video: it opens the file, reads its duration and runs a clock.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports WMPLib

Namespace AxWMPLib

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Private _url As String = ""
        Private _media As WMPMedia
        Public ReadOnly Ctlcontrols As New WMPControls(Me)
        Public ReadOnly currentPlaylist As New WMPPlaylist(Me)
        Public Property OcxState As AxHost.State
        Public Property uiMode As String = "full"
        Public Property Ctlenabled As Boolean = True

        Public Sub New()
            BackColor = Drawing.Color.Black
        End Sub

        ''' <summary>
        ''' Setting URL opens the file and starts playing it, as the real player does.
        ''' </summary>
        Public Property URL As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                _url = value
                Ctlcontrols.stop()
                If value = "" Then
                    _media = Nothing
                Else
                    _media = New WMPMedia(value)
                    Ctlcontrols.play()
                End If
            End Set
        End Property

        Public ReadOnly Property currentMedia As WMPMedia
            Get
                Return _media
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
