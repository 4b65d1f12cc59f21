Imports MelveRo
Imports Host

''' <summary>The embeddable controls in the example host.</summary>
Public Class HostTests
    Inherits UiTest

    ''' <summary>
    ''' Shows the form while Modal answers any message box, asserts that none appeared, and then
    ''' pumps until the hosted player's playlist has entries. The cast to Object makes the arPl
    ''' access late-bound, so this works for whichever player class the form put in Player.
    ''' </summary>
    Private Shared Function Shown(ByVal f As HostForm) As HostForm
        Assert.Empty(Modal(Sub()
                               f.Show()
                               Pump(Function() CType(f.Player, Object).arPl.Count > 0)
                           End Sub))
        Return f
    End Function

    <Fact>
    Public Sub Grid_UC_PlaysTheSelectionInOrder()
        Reset()
        ' Each path is Dir/host/f1.wav to f3.wav, built with forward slashes.
        Dim files = {1, 2, 3}.Select(Function(i) Dir & "/host/f" & i & ".wav").ToArray()
        ' f2 lasts only 0.3 s, so it ends by itself and playback moves on to f3. f1 and f3 last 5
        ' s, so they are still playing while the test checks them.
        Wav(files(0), 5) : Wav(files(1), 0.3) : Wav(files(2), 5)
        ' A leading "--uc" argument with file paths is expected to give the NorvivexMediaPlayerUC
        ' player. The cast throws if the form chose another class.
        Dim uc = CType(Shown(New HostForm({"--uc"}.Concat(files).ToArray(), Cs())).Player, NorvivexMediaPlayerUC)
        Assert.Equal(files, Paths(uc.arPl))
        Assert.Equal(files(0), uc.AxMediaPlayer1.FileName)
        Click(uc.picNext)
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
        ' After Next, f2 plays for 0.3 s, so f3 should load well within Pump's 3 s limit.
        Assert.True(Pump(Function() uc.AxMediaPlayer1.FileName = files(2)))
        Click(uc.picBack)
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
    End Sub

    <Fact>
    Public Sub Grid_UC2_FallsBackToTheFolderTwoAboveAndMovesOn()
        Reset()
        ' The path is built with backslashes so that the player's folder handling sees
        ' Windows-style separators.
        Dim sBack As String = Dir.Replace("/", "\") & "\host2\"
        Wav(sBack & "f1.wav", 0.3) : Wav(sBack & "f2.wav", 5)
        ' The first path names folders that do not exist. The test expects the player to drop two
        ' folder levels: sBack\gone\away\f1.wav becomes sBack\f1.wav, which does exist.
        Dim uc = CType(Shown(New HostForm({sBack & "gone\away\f1.wav", sBack & "f2.wav"}, Cs())).Player, NorvivexMediaPlayerUC2)
        Assert.Equal({sBack & "f1.wav", sBack & "f2.wav"}, Paths(uc.arPl))
        Assert.Equal(sBack & "f1.wav", uc.AxMediaPlayer1.URL)
        Assert.True(Pump(Function() uc.AxMediaPlayer1.URL = sBack & "f2.wav"))
        ' On the last item, Back stays enabled and Next is disabled.
        Assert.Equal({True, False}, {uc.picBack.Enabled, uc.picNext.Enabled})

        Dim nWanted As Integer = 0
        ' OnWantPlay must fire once for the Play click. Afterwards Play is still enabled, so the
        ' play request goes to the host through this event.
        AddHandler uc.OnWantPlay, Sub() nWanted += 1
        Click(uc.picPause)
        Click(uc.picPlay)
        Assert.Equal(1, nWanted)
        Assert.True(uc.picPlay.Enabled)

        Dim stops As New List(Of String)
        ' Going back from f2 to f1 must not report f1 as a stopped call.
        AddHandler uc.OnStopPlaying, Sub(id, p) stops.Add(p)
        Click(uc.picBack)
        Assert.Equal(sBack & "f1.wav", uc.AxMediaPlayer1.URL)
        Assert.DoesNotContain(sBack & "f1.wav", stops)
    End Sub

    <Fact>
    Public Sub Query_UC2_TransportVolumeMuteAndPlaylist()
        Reset()
        ' a1 lasts 10 s, which sets the position bar maximum checked below. b2 has the default 5
        ' s.
        Dim files = {AddCall("a1", 10), AddCall("b2")}
        ' A single query argument, with no "--uc", is expected to give NorvivexMediaPlayerUC2.
        Dim uc = CType(Shown(New HostForm({Query("a1", "b2")}, Cs())).Player, NorvivexMediaPlayerUC2)
        Dim mp = uc.AxMediaPlayer1
        Assert.Equal(files, Paths(uc.arPl))
        Assert.Equal(files(0), mp.URL)
        Assert.Equal({False, True, True, False, True}, {uc.picPlay.Enabled, uc.picPause.Enabled, uc.picStop.Enabled, uc.picBack.Enabled, uc.picNext.Enabled})
        Assert.Equal(10, uc.tbPos.Maximum)
        ' Waits until at least one second of a1 has played.
        Assert.True(Pump(Function() uc.tbPos.Value >= 1))

        Click(uc.picPause)
        Assert.Equal({True, False, True}, {uc.picPlay.Enabled, uc.picPause.Enabled, uc.picStop.Enabled})
        uc.tbPos.Value = 6
        ' Setting Value alone does not seek. Raising OnScroll does, as a user's drag would.
        Raise(uc.tbPos, "OnScroll")
        uc.nudSec.Value = 2
        Click(uc.picNextJump)
        ' The jump adds nudSec seconds to the position: 6 + 2 = 8. Back jump then gives 8 - 2 = 6.
        Assert.Equal(8, mp.CurrentPosition)
        Click(uc.picBackJump)
        Assert.Equal(6, mp.CurrentPosition)
        Click(uc.picStop)
        Assert.Equal({True, False, False}, {uc.picPlay.Enabled, uc.picPause.Enabled, uc.picStop.Enabled})
        Assert.Equal(0, mp.CurrentPosition)

        uc.Volume = -500
        ' The Volume property pushes its value to both the player and the volume bar.
        Assert.Equal({-500, -500}, {mp.Volume, uc.tbVolume.Value})
        uc.tbVolume.Value = -1000
        Raise(uc.tbVolume, "OnScroll")
        Assert.Equal(-1000, uc.Volume)
        Click(uc.picMute)
        ' Mute disables the volume bar, and a second click undoes both.
        Assert.Equal({True, False}, {mp.Mute, uc.tbVolume.Enabled})
        Click(uc.picMute)
        Assert.Equal({False, True}, {mp.Mute, uc.tbVolume.Enabled})

        Click(uc.picPlaylist)
        Dim lv = uc.PlayListForm.lvPlayList
        Assert.True(uc.PlayListForm.Visible)
        lv.Items(1).Selected = True
        Raise(lv, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(files(1), mp.URL)
        ' The playing item carries ImageIndex 1 and the others 0.
        Assert.Equal({0, 1}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageIndex))
    End Sub
End Class
