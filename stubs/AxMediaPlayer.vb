' Stand-in for the Windows Media Player 6 ActiveX control (AxMediaPlayer, MediaPlayer), a device
' that is not rebuilt: the members that NorvivexMediaPlayerUC calls, on the shared PlayerCore.
Namespace MediaPlayer
    Public Enum MPPlayStateConstants
        mpStopped = 0
        mpPaused = 1
        mpPlaying = 2
        mpWaiting = 3
        mpScanForward = 4
        mpScanReverse = 5
        mpClosed = 6
    End Enum
End Namespace

Namespace AxMediaPlayer
    Public Class _MediaPlayerEvents_PlayStateChangeEvent
        Public oldState As Integer
        Public newState As Integer
        Public Sub New(ByVal oldState As Integer, ByVal newState As Integer)
            Me.oldState = oldState
            Me.newState = newState
        End Sub
    End Class

    Public Class AxMediaPlayer
        Inherits StandIns.PlayerCore

        Public Event PlayStateChange As EventHandler(Of _MediaPlayerEvents_PlayStateChangeEvent)
        Public Event EndOfStream As EventHandler

        ''' <summary>
        ''' These flags are only kept and change nothing on screen, whereas the real control shows
        ''' or hides its controls, status bar, tracker and display by them.
        ''' </summary>
        Public Property AllowChangeDisplaySize As Boolean
        Public Property AnimationAtStart As Boolean
        Public Property EnablePositionControls As Boolean
        Public Property ShowAudioControls As Boolean
        Public Property ShowControls As Boolean
        Public Property ShowStatusBar As Boolean
        Public Property ShowTracker As Boolean
        Public Property ShowDisplay As Boolean
        Public Property ShowGotoBar As Boolean
        Public Property ShowPositionControls As Boolean
        Public Property TransparentAtStart As Boolean

        Public Property FileName As String
            Get
                Return File
            End Get
            Set(ByVal value As String)
                File = value
            End Set
        End Property

        Private Shared Function Code(ByVal s As State) As MediaPlayer.MPPlayStateConstants
            Select Case s
                Case State.Paused : Return MediaPlayer.MPPlayStateConstants.mpPaused
                Case State.Playing : Return MediaPlayer.MPPlayStateConstants.mpPlaying
                Case Else : Return MediaPlayer.MPPlayStateConstants.mpStopped
            End Select
        End Function

        ''' <summary>At the end of the file it stops, then raises EndOfStream.</summary>
        Protected Overrides Sub OnStateChange(ByVal oldState As State, ByVal newState As State)
            RaiseEvent PlayStateChange(Me, New _MediaPlayerEvents_PlayStateChangeEvent(Code(oldState), Code(newState)))
            If newState = State.Ended Then RaiseEvent EndOfStream(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
