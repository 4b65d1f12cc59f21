' Stand-in for a media player device (there is no COM and no sound device here): the one piece of
' code behind both media player control stand-ins. It keeps the file, the state and a position that
' runs on with time while playing; it makes no sound.
Imports System.ComponentModel

Namespace StandIns
    Public MustInherit Class PlayerCore
        Inherits Control
        Implements ISupportInitialize

        Protected Enum State
            Stopped
            Paused
            Playing
            Ended
        End Enum

        Private m_state As State = State.Stopped
        Private m_dStart As Double
        Private m_dDuration As Double
        Private ReadOnly m_watch As New Stopwatch
        Private WithEvents m_timer As New Timer With {.Interval = 100}
        ''' <summary>
        ''' OcxState, Volume and Mute are only kept: nothing here restores a saved control state or
        ''' changes loudness, as the real controls do.
        ''' </summary>
        Public Property OcxState As AxHost.State
        Public Property Volume As Integer
        Public Property Mute As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_timer.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Protected MustOverride Sub OnStateChange(ByVal oldState As State, ByVal newState As State)

        Private m_sFile As String = ""
        Protected Property File As String
            Get
                Return m_sFile
            End Get
            Set(ByVal value As String)
                m_watch.Reset()
                m_dStart = 0
                m_sFile = value
                ' Only a WAV header yields a length, so any other file gets Duration 0 and a
                ' position that grows while playing without ever reaching the end state, unlike
                ' the real players, which time any file they play.
                m_dDuration = WavDuration(value)
            End Set
        End Property

        ''' <summary>Seconds of sound in a WAV file, from its header; 0 where it can't be told.</summary>
        Private Shared Function WavDuration(ByVal sPath As String) As Double
            Try
                Using r As New BinaryReader(New FileStream(sPath, FileMode.Open, FileAccess.Read))
                    If New String(r.ReadChars(4)) <> "RIFF" Then Return 0
                    r.ReadInt32()
                    If New String(r.ReadChars(4)) <> "WAVE" Then Return 0
                    Dim nByteRate As Integer = 0
                    Do
                        Dim sId As New String(r.ReadChars(4))
                        Dim nSize As Integer = r.ReadInt32()
                        If sId = "fmt " Then
                            r.ReadBytes(8)
                            nByteRate = r.ReadInt32()
                            r.ReadBytes(nSize - 12)
                        ElseIf sId = "data" Then
                            Return If(nByteRate > 0, nSize / nByteRate, 0)
                        Else
                            r.ReadBytes(nSize)
                        End If
                    Loop
                End Using
            Catch ex As Exception
                Return 0
            End Try
        End Function

        Public ReadOnly Property Duration As Double
            Get
                Return m_dDuration
            End Get
        End Property

        Public Property CurrentPosition As Double
            Get
                Dim d As Double = m_dStart + m_watch.Elapsed.TotalSeconds
                Return If(m_dDuration > 0, Math.Min(d, m_dDuration), d)
            End Get
            Set(ByVal value As Double)
                m_dStart = Math.Max(0, If(m_dDuration > 0, Math.Min(value, m_dDuration), value))
                If m_watch.IsRunning Then m_watch.Restart() Else m_watch.Reset()
            End Set
        End Property

        Private Sub SetState(ByVal newState As State)
            Dim old As State = m_state
            m_state = newState
            OnStateChange(old, newState)
        End Sub

        ''' <summary>Plays the file when it can be read.</summary>
        Public Sub Play()
            Using f As New FileStream(m_sFile, FileMode.Open, FileAccess.Read)
            End Using
            m_watch.Start()
            m_timer.Start()
            SetState(State.Playing)
        End Sub

        Public Sub Pause()
            m_watch.Stop()
            SetState(State.Paused)
        End Sub

        Public Sub [Stop]()
            m_watch.Stop()
            m_timer.Stop()
            SetState(State.Stopped)
        End Sub

        Private Sub m_timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
            If m_state = State.Playing AndAlso m_dDuration > 0 AndAlso CurrentPosition >= m_dDuration Then
                m_watch.Stop()
                m_timer.Stop()
                SetState(State.Ended)
            End If
        End Sub
    End Class
End Namespace
