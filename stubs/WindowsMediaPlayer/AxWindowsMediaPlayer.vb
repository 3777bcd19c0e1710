' Stand-in for the Windows Media Player ActiveX control (AxWMPLib / WMPLib), which is not to be
' had off Windows. It plays nothing: it shows the file that it was given, and its playState
' follows URL, Ctlcontrols.stop() and close(). Only the members that PlayerCtrlFrm uses.
Namespace WMPLib
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPlaying = 3
        wmppsReady = 10
    End Enum
End Namespace

Namespace AxWMPLib
    Public Class AxWindowsMediaPlayer
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        Private _URL As String = ""
        Private _playState As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Public ReadOnly Ctlcontrols As New PlayerControls(Me)

        Public Class PlayerControls
            Private ReadOnly player As AxWindowsMediaPlayer
            Friend Sub New(ByVal owner As AxWindowsMediaPlayer)
                player = owner
            End Sub
            Public Sub [stop]()
                If player._playState = WMPLib.WMPPlayState.wmppsPlaying Then player._playState = WMPLib.WMPPlayState.wmppsStopped
            End Sub
        End Class

        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Property URL As String
            Get
                Return _URL
            End Get
            Set(ByVal value As String)
                _URL = value
                Text = "▶ " & value
                ' A file that exists starts playing, as the real control does with autoStart on.
                _playState = If(System.IO.File.Exists(value), WMPLib.WMPPlayState.wmppsPlaying, WMPLib.WMPPlayState.wmppsReady)
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return _playState
            End Get
        End Property

        Public Sub close()
            _playState = WMPLib.WMPPlayState.wmppsUndefined
            Text = ""
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        End Sub
    End Class
End Namespace
