Imports MelveRo

''' <summary>The playlist window and its context menu.</summary>
Public Class PlayListTests
    Inherits UiTest

    ''' <summary>
    ''' Selects exactly the listed indices and clears every other item. With no indices, the
    ''' selection ends up empty.
    ''' </summary>
    Private Shared Sub SelectOnly(ByVal lv As ListView, ByVal ParamArray idx() As Integer)
        For Each it As ListViewItem In lv.Items
            it.Selected = idx.Contains(it.Index)
        Next
    End Sub

    <Fact>
    Public Sub Window_ShowsPlaysMarksAndHides()
        Reset()
        Dim files = {AddCall("a1"), AddCall("b2")}
        Dim uc = Player("a1", "b2")
        Click(uc.picPlaylist)
        Dim pl = uc.PlayListForm
        Dim lv = pl.lvPlayList
        Assert.True(pl.Visible)
        ' a1 starts playing on Init, so it alone carries ImageIndex 1.
        Assert.Equal({1, 0}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageIndex))

        SelectOnly(lv, 1)
        ' A left double click (2 clicks) at (1, 1) plays the selected item.
        Raise(lv, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 1, 1, 0))
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)
        Assert.Equal({0, 1}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.ImageIndex))
        SelectOnly(lv, 0)
        Raise(lv, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal(files(0), uc.AxMediaPlayer1.FileName)

        ' Escape hides the playlist window.
        Raise(lv, "OnKeyDown", New KeyEventArgs(Keys.Escape))
        Assert.False(pl.Visible)
        Click(uc.picPlaylist)
        ' Closing the shown window is expected to hide it rather than dispose it.
        pl.Close()
        Assert.False(pl.IsDisposed Or pl.Visible)
        Click(uc.picPlaylist)
        ' Reopening brings back the same window instance with both items still in it.
        Assert.Same(pl, uc.PlayListForm)
        Assert.Equal(2, lv.Items.Count)
    End Sub

    <Fact>
    Public Sub Menu_OpensOnASelectionAndActsOnIt()
        Reset()
        Dim files = {AddCall("a1"), AddCall("b2")}
        Dim uc = Player("a1", "b2")
        Dim pl = uc.PlayListForm
        Dim lv = pl.lvPlayList
        pl.Show()
        SelectOnly(lv)
        pl.cmsMain.Show(lv, 1, 1)
        ' With nothing selected, the context menu refuses to open.
        Assert.False(pl.cmsMain.Visible)
        SelectOnly(lv, 1)
        pl.cmsMain.Show(lv, 1, 1)
        Assert.True(pl.cmsMain.Visible)
        pl.cmsMain.Close()

        pl.tsmiWPlay.PerformClick()
        Assert.Equal(files(1), uc.AxMediaPlayer1.FileName)

        pl.tsmiProperties.PerformClick()
        ' Properties opens a window holding one control whose text names the selected call.
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) f.Controls.Count = 1 AndAlso f.Controls(0).Text.Contains("b2"))

        ' Mono here can't hand a document or a folder to the desktop's opener: an attempt to open
        ' one surfaces as Mono's error in the handler's message box, and no attempt shows nothing.
        Assert.Empty(Modal(Sub() Click(pl.ViewFaxToolStripMenuItem)))
        ' A .tiff file beside b2's WAV makes the fax view try to open it. The backslashes are
        ' turned into slashes so the file lands where the real file system finds it.
        File.WriteAllText(Path.ChangeExtension(files(1), "tiff").Replace("\", "/"), "fax")
        Assert.Single(Modal(Sub() Click(pl.ViewFaxToolStripMenuItem)))
        Assert.Single(Modal(Sub() pl.FindTargetToolStripMenuItem.PerformClick()))

        Assert.Empty(Modal(Sub() pl.tsmiGPlay.PerformClick()))
        Dim gw As Process = Nothing
        Assert.True(Pump(Function()
                             ' /proc cmdline separates arguments with NUL bytes, so the match
                             ' looks for GoldWave.exe followed directly by the WAV path.
                             gw = Process.GetProcesses().FirstOrDefault(Function(p) CmdLine(p).Contains("GoldWave.exe" & vbNullChar & files(1)))
                             Return gw IsNot Nothing
                         End Function))
        ' Kills the spawned process so it does not outlive the test.
        gw.Kill()

        Dim sTarget As String = Path.Combine(Dir, "sent")
        Directory.CreateDirectory(sTarget)
        ' The existing a1.WAV with "old" content checks that Send To overwrites target files
        ' instead of skipping them.
        File.WriteAllText(Path.Combine(sTarget, "a1.WAV"), "old")
        SelectOnly(lv, 0, 1)
        pl.FolderBrowserDialog1.SelectedPath = sTarget
        ' Modal's second handler answers the folder dialog through its accept button. The single
        ' message box then reports both copies.
        Assert.Equal({"2 file(s) copied successfully."}, Modal(Sub() pl.tsmiSendTo.PerformClick(), Sub(f) CType(f.AcceptButton, Button).PerformClick()))
        Assert.Equal(File.ReadAllBytes(files(0).Replace("\", "/")), File.ReadAllBytes(Path.Combine(sTarget, "a1.WAV")))
        Assert.True(File.Exists(Path.Combine(sTarget, "b2.WAV")))
    End Sub

    ''' <summary>
    ''' Reads a process's argument list from /proc. It returns an empty string when the file cannot
    ''' be read, for example after the process has exited.
    ''' </summary>
    Private Shared Function CmdLine(ByVal p As Process) As String
        Try
            Return File.ReadAllText("/proc/" & p.Id & "/cmdline")
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class
