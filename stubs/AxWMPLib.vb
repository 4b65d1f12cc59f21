' Stand-in for the later Windows Media Player ActiveX control (AxWMPLib), a device that is not
' rebuilt: the members that NorvivexMediaPlayerUC2 calls, on the shared PlayerCore.
Namespace AxWMPLib
    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class _WMPOCXEvents_EndOfStreamEvent
        Public result As Integer
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits StandIns.PlayerCore

        Public Event PlayStateChange As EventHandler(Of _WMPOCXEvents_PlayStateChangeEvent)
        Public Event EndOfStream As EventHandler(Of _WMPOCXEvents_EndOfStreamEvent)

        Public Property URL As String
            Get
                Return File
            End Get
            Set(ByVal value As String)
                File = value
            End Set
        End Property

        ''' <summary>The transport: this control itself, which has play, pause, stop, currentPosition, Volume and Mute.</summary>
        Public ReadOnly Property Ctlcontrols As AxWindowsMediaPlayer
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property currentItem As AxWindowsMediaPlayer
            Get
                Return Me
            End Get
        End Property

        Public Sub close()
            File = ""
        End Sub

        ''' <summary>States 1 stopped, 2 paused, 3 playing; at the end of the file 8, then 1.</summary>
        Protected Overrides Sub OnStateChange(ByVal oldState As State, ByVal newState As State)
            Dim codes() As Integer = {1, 2, 3, 8}
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(codes(newState)))
            If newState = State.Ended Then RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(1))
        End Sub
    End Class
End Namespace
