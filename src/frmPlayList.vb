' Shows playlist entries in a list view whose items carry playlist records in their Tag, and sends
' user actions on the selected entry either to a player object passed in at construction or to
' outside processes. Playback goes through that late-bound player, while RefreshPlayingItem is
' public so callers can mark which row is playing. Each context-menu action reads the selected
' record and then launches a process, copies files or opens a properties viewer, showing any
' exception in a message box. When the user closes the window it is only hidden, so the list
' survives for reuse.
Imports System.IO
Public Class frmPlayList
    ''' <summary>
    ''' Late-bound reference set in the constructor; calls such as Play are resolved at run time, so
    ''' a missing member fails only when invoked.
    ''' </summary>
    Dim player As Object

    ''' <summary>
    ''' Only the first selected record is played, even when several rows are selected. A Tag that is
    ''' not a playlist record fails the CType and is reported in the message box.
    ''' </summary>
    Private Sub lvPlayList_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPlayList.MouseDoubleClick
        Try
            If lvPlayList.SelectedItems.Count > 0 Then
                Dim oPlayListRecord As clsPlayListRecord = CType(lvPlayList.SelectedItems(0).Tag, clsPlayListRecord)
                player.Play(oPlayListRecord)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub frmPlayList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Form.Close called from code also reports UserClosing, so Escape in the list hides the
        ' form too; closes for other reasons, such as shutdown or the owner closing, pass through
        ' and dispose it.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True ' Keeps the form open
            Me.Hide()
        End If
    End Sub

    Private Sub frmPlayList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "لیست پخش"
    End Sub

    Private Sub lvPlayList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvPlayList.KeyDown
        ' KeyData includes modifiers, so Shift+Enter or Ctrl+Enter does not match. Enter reuses
        ' the double-click handler, which never reads its arguments.
        If e.KeyData = Keys.Enter Then
            If lvPlayList.Items.Count > 0 Then Call Me.lvPlayList_MouseDoubleClick(Me, Nothing)
        ElseIf e.KeyData = Keys.Escape Then
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Sets image 0 on every row except index, and image 1 on index, in both the small and state
    ''' image slots. Example: with 5 rows and index 2, rows 0, 1, 3 and 4 get 0 and row 2 gets 1. An
    ''' index at or past Count only resets the rows; a negative index resets all of them and then
    ''' fails on Items(index), which the empty Catch swallows.
    ''' </summary>
    Public Sub RefreshPlayingItem(ByVal index As Integer)
        Try
            For i As Integer = 0 To lvPlayList.Items.Count - 1
                If i <> index Then
                    lvPlayList.Items(i).ImageIndex = 0
                    lvPlayList.Items(i).StateImageIndex = 0
                End If
            Next

            If lvPlayList.Items.Count > index Then
                lvPlayList.Items(index).ImageIndex = 1
                lvPlayList.Items(index).StateImageIndex = 1

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before the controls are used; the field then keeps the same
    ''' player object the caller passed.
    ''' </summary>
    Public Sub New(ByRef pl As Object)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        player = pl

    End Sub

    Private Sub tsmiWPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiWPlay.Click
        Call Me.lvPlayList_MouseDoubleClick(Me, Nothing)
    End Sub

    Private Sub tsmiGPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiGPlay.Click

        Try
            Dim oPlayListRecord As clsPlayListRecord = CType(lvPlayList.SelectedItems(0).Tag, clsPlayListRecord)
            Dim sPath As String = oPlayListRecord.m_sPath
            Dim sGldPath As String = Application.StartupPath & "\GoldWave\GoldWave.exe"
            ' Chr(34) wraps the path in double quotes so a path with spaces reaches the external
            ' program as one argument.
            Process.Start(sGldPath, Chr(34) & sPath & Chr(34))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ViewFaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewFaxToolStripMenuItem.Click
        Try
            Dim oPlayListRecord As clsPlayListRecord = CType(lvPlayList.SelectedItems(0).Tag, clsPlayListRecord)
            ' Looks for an image beside the recording with the same base name, e.g. C:\rec\a.wav
            ' gives C:\rec\a.tif; .tif and .tiff are checked separately, so both open if both
            ' exist.
            Dim sFaxPath As String = Path.ChangeExtension(oPlayListRecord.m_sPath, "tif")
            If My.Computer.FileSystem.FileExists(sFaxPath) Then Process.Start(sFaxPath)
            sFaxPath = Path.ChangeExtension(oPlayListRecord.m_sPath, "tiff")
            If My.Computer.FileSystem.FileExists(sFaxPath) Then Process.Start(sFaxPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "Menu Part"
    Private Sub tsmiProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiProperties.Click
        Try
            Dim oPlayListRecord As clsPlayListRecord = CType(lvPlayList.SelectedItems(0).Tag, clsPlayListRecord)
            Dim Properties As New Norvivex41SFileProperties.clsNorvivex41SFileProperties
            Properties.Main(NorvivexSecurityManager.clsSQLConnection.sConnectionString, NorvivexMediaPlayerUC.iUserId, "", oPlayListRecord.m_sGuid)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AddToPhonebookToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToPhonebookToolStripMenuItem.Click

    End Sub

    Private Sub tsmiSendTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSendTo.Click
        Try
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim sFolderPath As String = FolderBrowserDialog1.SelectedPath
                ' The trailing backslash makes the file name a child of the folder, e.g. D:\out
                ' plus a.wav gives D:\out\a.wav.
                If Not sFolderPath.EndsWith("\") Then sFolderPath += "\"
                For i As Integer = 0 To lvPlayList.SelectedItems.Count - 1
                    ' Overwrite is True, so a same-named file in the target is replaced, and two
                    ' selected records with the same file name leave only the later copy. If one
                    ' copy throws, the earlier copies remain and the success message is skipped.
                    My.Computer.FileSystem.CopyFile(CType(lvPlayList.SelectedItems(i).Tag, clsPlayListRecord).m_sPath, sFolderPath & Path.GetFileName(CType(lvPlayList.SelectedItems(i).Tag, clsPlayListRecord).m_sPath), True)
                Next
                MsgBox(lvPlayList.SelectedItems.Count.ToString & " file(s) copied successfully.")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub FindTargetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindTargetToolStripMenuItem.Click
        Try
            Dim oPlayListRecord As clsPlayListRecord = CType(lvPlayList.SelectedItems(0).Tag, clsPlayListRecord)
            Dim sPath As String = oPlayListRecord.m_sPath
            sPath = Path.GetDirectoryName(sPath)
            ' Starting a directory path opens it in the shell's folder window.
            Process.Start(sPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AddToCartableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToCartableToolStripMenuItem.Click

    End Sub

    Private Sub LockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockToolStripMenuItem.Click
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub UnLockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnLockToolStripMenuItem.Click
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub MarkAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkAllToolStripMenuItem.Click
    End Sub

    Private Sub UnMarkAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnMarkAllToolStripMenuItem.Click
    End Sub

    Private Sub cmsMain_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsMain.Opening
        Try
            ' Suppresses the menu when nothing is selected.
            If lvPlayList.SelectedItems.Count = 0 Then
                ' Cancelling here also keeps the menu handlers above from reading SelectedItems(0)
                ' when the selection is empty.
                e.Cancel = True
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
