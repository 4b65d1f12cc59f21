Imports MelveRo
Imports Res = MelveRo.My.Resources.Resources

''' <summary>The start and NorvivexMediaPlayerUC with its playlist window.</summary>
Public Class PlayerTests
    Inherits UiTest

    <Fact>
    Public Sub Start_MainInitialisesAndShowsThePlayer()
        Reset()
        Dim a = AddCall("a1")
        Dim sFile As String = Nothing
        ' Main shows frmMain modally, so the handler reads the loaded file name and closes the
        ' form to let Main return.
        Modal(Sub() Call New clsMelveRo().Main(Cs(), 7, "pw", Query("a1")),
              Sub(f)
                  sFile = CType(f, frmMain).NorvivexMediaPlayerUC1.AxMediaPlayer1.FileName
                  f.Close()
              End Sub)
        Assert.Equal(Cs(), NorvivexSecurityManager.clsSQLConnection.sConnectionString)
        ' Main is expected to store the user id, password and query in shared fields of the player
        ' class.
        Assert.Equal({"7", "pw", Query("a1")}, {NorvivexMediaPlayerUC.iUserId.ToString(), NorvivexMediaPlayerUC.sPassword, NorvivexMediaPlayerUC.sQuery})
        Assert.Equal(a, sFile)
        ' The first file played by Main is logged in PlayedLog under user 7.
        Assert.Equal(7, Exec("select UserId from PlayedLog where CallId = 'a1'"))
    End Sub

    <Fact>
    Public Sub Start_ArchiveServerFromGeneralSettingAndItsPath()
        Dim sDb As String = New SqlConnectionStringBuilder(Cs()).DataSource
        For Each c In {("(LOCAL)", "", sDb), ("", "", sDb), ("arch", "10.0.0.1, 127.0.0.1", sDb), ("arch01", "10.0.0.5", "arch01")}
            Reset("D:\rec\")
            Exec("insert into OfflineGeneralSetting values (@p0, @p1)", c.Item1, c.Item2)
            AddCall("a1", bNoFile:=True)
            Dim uc = Hosted(Of NorvivexMediaPlayerUC)()
            Dim msgs = Modal(Sub() uc.Init(Cs(), 1, "", Query("a1")))
            Assert.Equal(c.Item3, NorvivexMediaPlayerUC.sArchiveServerName)
            ' For the database server the path stays local: D:\rec\arc\srv\card1channel2\a1.WAV.
            ' For arch01 the drive becomes an admin share:
            ' \\arch01\D$\rec\arc\srv\card1channel2\a1.WAV.
            Dim sPath As String = If(c.Item3 = sDb, "", "\\arch01\D$") & If(c.Item3 = sDb, "D:", "") & "\rec\arc\srv\card1channel2\a1.WAV"
            Assert.Equal({sPath}, Paths(uc.arPl))
            ' The file is never created, so Init reports it in this exact text and nothing gets
            ' logged.
            Assert.Equal({"File Name dose not exist ore access denied." & vbCrLf & sPath}, msgs)
            Assert.Equal(0, Exec("select count(*) from PlayedLog"))
        Next
    End Sub

    <Fact>
    Public Sub Query_FillsThePlaylistInOrderAndPlaysTheFirst()
        Reset()
        Dim files = {AddCall("a1"), AddCall("b2")}
        ' b2 is marked (IsMark 1) and not locked, and it is still expected in the playlist.
        Exec("update " & Table & " set IsMark = 1, PlayLock = NULL where CallId = 'b2'")
        Dim uc = Player("a1", "b2")
        Assert.Equal(files, Paths(uc.arPl))
        Assert.Equal({"a1.WAV", "b2.WAV"}, uc.PlayListForm.lvPlayList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.Equal(files(0), uc.AxMediaPlayer1.FileName)
        ' A query that matches no rows gives only this message. The single log row is from a1's
        ' earlier play.
        Assert.Equal({"No Result in the query"}, Modal(Sub() uc.Init(Cs(), 1, "", Query("none"))))
        Assert.Equal(1, Exec("select count(*) from PlayedLog"))
    End Sub

    <Fact>
    Public Sub Query_ExtensionFollowsSaveType()
        Reset()
        ' The expected extension for SaveType 0 to 7: 0-1 give .BIN, 2-4 .WAV, 5 .tls, 6 .MP3, 7
        ' .WAV.
        Dim ext = {".BIN", ".BIN", ".WAV", ".WAV", ".WAV", ".tls", ".MP3", ".WAV"}
        For t As Integer = 0 To 7
            AddCall("s" & t, nSaveType:=t, bNoFile:=True)
        Next
        Dim uc = Hosted(Of NorvivexMediaPlayerUC)()
        ' No files exist, so Modal absorbs the missing-file messages while the playlist is still
        ' built.
        Modal(Sub() uc.Init(Cs(), 1, "", Query(Enumerable.Range(0, 8).Select(Function(t) "s" & t).ToArray())))
        Assert.Equal(ext, uc.arPl.Select(Function(r) Path.GetExtension(r.m_sPath)))
    End Sub

    <Fact>
    Public Sub Play_ChecksLogsAndPlaysWithEvents()
        Reset()
        Dim files = {AddCall("a1"), AddCall("b2")}
        Dim uc = Player("a1", "b2")
        Dim events As New List(Of String)
        AddHandler uc.OnStartPlaying, Sub(id, p) events.Add("start " & id)
        AddHandler uc.OnStopPlaying, Sub(id, p) events.Add("stop " & id)
        uc.Play(1)
        ' Switching calls raises Stop for the current call before Start for the new one.
        Assert.Equal({"stop a1", "start b2"}, events)
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
        Assert.False(uc.picPlay.Enabled)
        Assert.Equal(1, Exec("select count(*) from PlayedLog where CallId = 'b2' and UserId = 1"))

        ' The trigger makes every PlayedLog insert fail. Play(0) must then leave b2 loaded.
        ' Finally drops the trigger so later steps can log again.
        Exec("create trigger refuse before insert on PlayedLog begin select raise(abort, 'refused'); end")
        Try
            uc.Play(0)
        Finally
            Exec("drop trigger refuse")
        End Try
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)

        File.Delete(files(0).Replace("\", "/"))
        ' A missing file gives the same message, and the current call stays loaded.
        Assert.Equal({"File Name dose not exist ore access denied." & vbCrLf & files(0)}, Modal(Sub() uc.Play(0)))
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
    End Sub

    <Fact>
    Public Sub Transport_ButtonsPositionAndJumps()
        Reset()
        AddCall("a1", 10)
        Dim uc = Player("a1")
        Dim mp = uc.AxMediaPlayer1
        Assert.Equal({False, True, True}, {uc.picPlay.Enabled, uc.picPause.Enabled, uc.picStop.Enabled})
        ' The button images are compared with the resource images by size only.
        Assert.Equal({Res.DisablePlay_32.Size, Res.Pause.Size}, {uc.picPlay.Image.Size, uc.picPause.Image.Size})
        Assert.Equal(10, uc.tbPos.Maximum)
        Assert.True(Pump(Function() uc.tbPos.Value >= 1))

        Click(uc.picPause)
        Assert.Equal({True, False, True}, {uc.picPlay.Enabled, uc.picPause.Enabled, uc.picStop.Enabled})
        Assert.Equal({Res.StartPlay.Size, Res.DisablePause.Size}, {uc.picPlay.Image.Size, uc.picPause.Image.Size})
        uc.tbPos.Value = 6
        Raise(uc.tbPos, "OnScroll")
        Assert.Equal(6, mp.CurrentPosition)
        uc.nudSec.Value = 2
        Click(uc.picNextJump)
        Assert.Equal(8, mp.CurrentPosition)
        Click(uc.picBackJump)
        Click(uc.picBackJump)
        ' Two back jumps from 8 with a 2-second step give 8 - 2 - 2 = 4.
        Assert.Equal(4, mp.CurrentPosition)

        Click(uc.picStop)
        Assert.Equal({True, False, False}, {uc.picPlay.Enabled, uc.picPause.Enabled, uc.picStop.Enabled})
        ' Stop rewinds to 0 and disables Pause and Stop.
        Assert.Equal(0, mp.CurrentPosition)
        Click(uc.picPlay)
        Assert.False(uc.picPlay.Enabled)
    End Sub

    <Fact>
    Public Sub NextBackAndEndOfCall()
        Reset()
        Dim files = {AddCall("a1"), AddCall("b2", 0.3), AddCall("c3")}
        Dim uc = Player("a1", "b2", "c3")
        Assert.Equal({False, True}, {uc.picBack.Enabled, uc.picNext.Enabled})
        Click(uc.picNext)
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
        Assert.Equal({True, True}, {uc.picBack.Enabled, uc.picNext.Enabled})
        Dim stops As New List(Of String)
        AddHandler uc.OnStopPlaying, Sub(id, p) stops.Add(id)
        ' b2 lasts 0.3 s, so it ends by itself and c3 loads. Reaching c3 this way must not raise
        ' Stop for c3.
        Assert.True(Pump(Function() uc.AxMediaPlayer1.FileName = files(2)))
        Assert.DoesNotContain("c3", stops)
        Assert.Equal({True, False}, {uc.picBack.Enabled, uc.picNext.Enabled})
        Click(uc.picBack)
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
    End Sub

    <Fact>
    Public Sub VolumeAndMute()
        ' This test needs no database rows, so it neither resets nor calls Init.
        Dim uc = Hosted(Of NorvivexMediaPlayerUC)()
        uc.Volume = -500
        Assert.Equal({-500, -500}, {uc.AxMediaPlayer1.Volume, uc.tbVolume.Value})
        uc.tbVolume.Value = -1000
        Raise(uc.tbVolume, "OnScroll")
        Assert.Equal(-1000, uc.Volume)
        Click(uc.picMute)
        Assert.Equal({True, False}, {uc.AxMediaPlayer1.Mute, uc.tbVolume.Enabled})
        Assert.Equal(Res.VoiceOff.Size, uc.picMute.Image.Size)
        Click(uc.picMute)
        Assert.Equal({False, True}, {uc.AxMediaPlayer1.Mute, uc.tbVolume.Enabled})
        Assert.Equal(Res.VoiceOn.Size, uc.picMute.Image.Size)
    End Sub
End Class
