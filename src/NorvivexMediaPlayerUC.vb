Imports NorvivexCoDataBaseManagement
Imports NorvivexSecurityManager
Imports System.Data
Imports System.IO
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Collections.ObjectModel
Imports MediaPlayer
Imports Norvivex41SFileProperties

Public Class NorvivexMediaPlayerUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These Shared fields belong to the class, not to one control, so every NorvivexMediaPlayerUC
    ''' in the process sees the same result table, table name, server names and user id.
    ''' </summary>
    Public Shared m_tb As DataTable
    Public Shared sTBName As String
    Public Shared sSqlServerName As String
    ''' <summary>
    ''' Only read in this class: both Init overloads and Play(item) hand it to clsFileInfo before a
    ''' path is resolved or checked.
    ''' </summary>
    Public Shared sArchiveServerName As String
    Public Shared iUserId As Integer
    Public Shared sPassword As String
    Public Shared sQuery As String


    ''' <summary>
    ''' OnStopPlaying is raised for the item at m_nIndex when another item replaces it, when the
    ''' list is rebuilt by the grid overload of Init, and when the last item reaches end of stream;
    ''' OnStartPlaying is raised just before the player starts.
    ''' </summary>
    Public Event OnStartPlaying(ByVal sCallId As String, ByVal sPath As String)
    Public Event OnStopPlaying(ByVal sCallId As String, ByVal sPath As String)
    Public Event OnWantPlay()

    Private m_sql As clsSQLConnection
    Private m_con As SqlConnection
    Private da As SqlDataAdapter
    Private command As SqlCommand
    Private m_playlog As clsPlayedLog
    ''' <summary>
    ''' Items are added in the same order as the rows of PlayListForm.lvPlayList, so a position in
    ''' arPl matches a list view row.
    ''' </summary>
    Public arPl As Collection(Of clsPlayListRecord) ' the play list items
    ''' <summary>
    ''' Zero-based position in arPl of the item last started by Play(item); the navigation buttons,
    ''' the play-state handler and end-of-stream handling all read it.
    ''' </summary>
    Private m_nIndex As Integer = 0
    Public Shared ftpUserName As String = ""
    Public Shared ftpPassword As String = ""
    Public m_User As clsSecurityManager
    Private m_MelveRo As New clsMelveRo
    Private m_playlistform As frmPlayList
    ''' <summary>
    ''' The getter rebuilds the form when it is missing or disposed, which happens once its window
    ''' is closed, so callers always get a usable instance bound to this control.
    ''' </summary>
    Public Property PlayListForm() As frmPlayList
        Get
            If m_playlistform Is Nothing OrElse m_playlistform.IsDisposed Then
                m_playlistform = New frmPlayList(Me)
            End If
            Return m_playlistform
        End Get
        Set(ByVal value As frmPlayList)
            m_playlistform = value
        End Set
    End Property


    Private Sub NorvivexMediaPlayerUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        InitMediaplayer()
    End Sub

    ''' <summary>
    ''' The built-in player controls are hidden because the picture buttons and track bars on this
    ''' control drive playback; any failure, such as a missing start.wav in the application folder,
    ''' is swallowed so loading the control never fails.
    ''' </summary>
    Public Sub InitMediaplayer()
        Try

            With AxMediaPlayer1
                .AllowChangeDisplaySize = False
                .AnimationAtStart = False
                .EnablePositionControls = False
                .ShowAudioControls = False
                .ShowControls = False
                .ShowStatusBar = True
                .Mute = False
                .ShowTracker = False
                .ShowDisplay = False
                .ShowGotoBar = False
                .ShowPositionControls = False
                .TransparentAtStart = False


                Try
                    .FileName = Application.StartupPath & "\start.wav"
                    .Mute = False
                    .Play()
                Catch ex As Exception
                End Try
            End With

        Catch ex As Exception
        End Try
    End Sub

    Public Property Volume() As Integer
        Get
            ' Returns 0 whenever the player throws, so 0 can mean either silence or an unavailable
            ' player.
            Try
                Return AxMediaPlayer1.Volume
            Catch ex As Exception

            End Try
            Return 0
        End Get
        Set(ByVal value As Integer)
            Try
                AxMediaPlayer1.Volume = value
            Catch ex As Exception
            End Try
            ' tbVolume is updated even when the player rejects the value; a TrackBar throws
            ' ArgumentOutOfRangeException for a value outside its Minimum..Maximum, and that
            ' exception is not caught here.
            tbVolume.Value = value

        End Set
    End Property

#Region "Methods"
    Public Sub Init(ByVal sConnectionString As String, ByVal iUserId As Integer, _
                    ByVal sPassword As String, ByVal sQuery As String)
        Try
            If m_tb Is Nothing Then m_tb = New DataTable
            m_tb.Clear()
            clsSQLConnection.sConnectionString = sConnectionString
            ' m_MelveRo still receives the whole unsplit sQuery, because the parameter is only
            ' reassigned further down.
            m_MelveRo.Init(sConnectionString, iUserId, sPassword, sQuery)
            If m_sql Is Nothing Then m_sql = New clsSQLConnection()
            m_User = New clsSecurityManager()
            m_User.InitUsers(iUserId)
            ' sQuery must hold two parts joined by "|": the part before it is placed inside IN (
            ' ... ) to pick CallIds, the part after it is the table name. For "select CallId from
            ' X|Calls", the IN list is "select CallId from X" and sTBName is "Calls"; without a
            ' "|", Split(...)(1) throws and the outer Catch shows the message.
            Dim sTempSQuery As String = sQuery.Split("|")(0)
            sTBName = sQuery.Split("|")(1)

            ' The parameters sQuery and iUserId shadow the Shared fields of the same name, so this
            ' only changes the local copy; the Shared iUserId is set below through the qualified
            ' class name.
            sQuery = sTempSQuery

            ' Each path is built as folder + archive folder + "\" + server + "\card<n>channel<m>\"
            ' + file name + an extension chosen by SaveType; ltrim(str(...)) strips the padding
            ' STR adds. For CardNum 2, ChannelNum 7, FileName "abc" and SaveType 6 the tail is
            ' "\card2channel7\abc.MP3"; SaveType 0 or 1 gives .BIN, 5 gives .tls, anything else
            ' .WAV.
            Dim sCom As String = "Select i.CallId as CallId, " & _
               " l.[DBFolderName] + l.[ArchiveFolderName]+ '\'+  r.[servername] " & _
                     " +  '\' + 'card'  + ltrim(str(l.CardNum)) + 'channel' + ltrim(str(l.ChannelNum)) + '\'" & _
                     " +  i.[FileName] +  CASE i.SaveType WHEN 0 THEN '.BIN'  " & _
                      " WHEN 1 THEN '.BIN' WHEN 5 THEN '.tls' WHEN 6 THEN '.MP3' " & _
                      " ELSE '.WAV' END as Path , " & _
               " i.IsMark as  IsMark,i.PlayLock as PlayLock " & _
               " From " & sTBName & " i inner join OfflineLocation l on i.LocationID = l.LocationID" & _
              " inner join OfflineRecordServers r on r.ServerId = i.RecordServerID  " & _
              "inner join OfflineChannel ch on ch.ChannelID = i.ChannelID" & _
              " Where i.CallId in (" & sQuery & " ) "
            arPl.Clear()
            NorvivexMediaPlayerUC.iUserId = iUserId
            command.CommandText = sCom
            command.Connection = m_sql.SimpleConnectToDB(m_con)
            da.SelectCommand = command
            ' m_tb.Clear() above removes rows but keeps columns, so Fill adds the new rows to the
            ' existing schema.
            da.Fill(m_tb)

            If m_tb.Rows.Count = 0 Then
                MsgBox("No Result in the query")
                Exit Sub
            End If

            Dim c As clsPlayListRecord = Nothing
            Dim s As String = ""
            Dim PlayLock As Boolean = False
            Dim isMark As Boolean = False

            PlayListForm.lvPlayList.Items.Clear()
            clsFileInfo.m_sServerName = sArchiveServerName

            ' Column 0 is CallId and column 1 is Path, which clsFileInfo.GetFilePath resolves; a
            ' DBNull PlayLock or IsMark counts as False. Positions are passed 1-based (i + 1),
            ' which Play(item) turns back into a zero-based index with item.m_nIndex - 1: row 0
            ' gets position 1 and sets m_nIndex to 0.
            For i = 0 To m_tb.Rows.Count - 1
                s = clsFileInfo.GetFilePath(m_tb.Rows(i).Item(1).ToString())
                PlayLock = False
                isMark = False
                If Not IsDBNull(m_tb.Rows(i).Item("PlayLock")) Then PlayLock = (m_tb.Rows(i).Item("PlayLock") = "1")
                If Not IsDBNull(m_tb.Rows(i).Item("IsMark")) Then isMark = (m_tb.Rows(i).Item("IsMark") = "1")


                c = New clsPlayListRecord(m_tb.Rows(i).Item(0).ToString(), s, isMark, PlayLock, Nothing, i + 1)
                arPl.Add(c)
                Dim name = Path.GetFileName(c.m_sPath)
                Dim item = New ListViewItem(name, 0)
                item.Tag = c
                PlayListForm.lvPlayList.Items.Add(item)
            Next

            ' The first item starts at once; like any item, it only plays if its file passes the
            ' check and the play is logged.
            Play(0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the list from rows selected in a grid instead of running the query; sQuery here is
    ''' the Shared field, since no parameter has that name, while the ftp parameters shadow the
    ''' Shared fields and are therefore assigned through the class name.
    ''' </summary>
    Public Sub Init(ByVal sConnectionString As String, ByVal iUserId As Integer, ByVal sPassword As String, _
                      ByRef sel As DataGridViewSelectedRowCollection, ByRef row As DataRow(), ByVal sPathColName As String, ByVal ftpUserName As String, ByVal ftpPassword As String)

        Try
            clsSQLConnection.sConnectionString = sConnectionString
            m_MelveRo.Init(sConnectionString, iUserId, sPassword, sQuery)

            NorvivexMediaPlayerUC.ftpPassword = ftpPassword
            NorvivexMediaPlayerUC.ftpUserName = ftpUserName

            If m_sql Is Nothing Then m_sql = New clsSQLConnection()
            m_User = New clsSecurityManager()
            m_User.InitUsers(iUserId)
            Try
                ' Raised before arPl is cleared, because afterwards m_nIndex no longer points at
                ' the outgoing item; the Count test skips it when the list is empty.
                If m_nIndex < arPl.Count Then RaiseEvent OnStopPlaying(arPl.Item(m_nIndex).m_sGuid, arPl.Item(m_nIndex).m_sPath)
            Catch ex As Exception
            End Try
            arPl.Clear()
            NorvivexMediaPlayerUC.iUserId = iUserId
            command.Connection = m_sql.SimpleConnectToDB(m_con)


            Dim c As clsPlayListRecord = Nothing
            Dim s As String = ""


            PlayListForm.lvPlayList.Items.Clear()
            clsFileInfo.m_sServerName = sArchiveServerName
            ' The selection is walked from its last entry back to its first, and sel.Count - i
            ' numbers the items from 1: with three selected rows, i = 2 gets position 1, i = 1
            ' gets 2 and i = 0 gets 3.
            For i = sel.Count - 1 To 0 Step -1
                ' sel.Item(i).Index is a grid row index, so row must be aligned with the grid's
                ' rows for the right path to be read.
                s = clsFileInfo.GetFilePath(row(sel.Item(i).Index).Item(sPathColName).ToString())
                c = New clsPlayListRecord(row(sel.Item(i).Index).Item(0).ToString(), s, False, False, Nothing, sel.Count - i)
                arPl.Add(c)

                Dim name = Path.GetFileName(c.m_sPath)
                Dim item = New ListViewItem(name, 0)
                item.Tag = c
                PlayListForm.lvPlayList.Items.Add(item)

            Next

            Play(0)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

#End Region
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        da = New SqlDataAdapter
        command = New SqlCommand
        arPl = New Collection(Of clsPlayListRecord)


        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub picPlay_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPause.EnabledChanged, picBackJump.EnabledChanged, picPlay.EnabledChanged, _
         picNextJump.EnabledChanged, picBack.EnabledChanged, _
        picNext.EnabledChanged, picStop.EnabledChanged
        ' Each button swaps between its normal and disabled image whenever its Enabled state
        ' changes, so the play-state handler only has to set Enabled.
        Dim s As String = CType(sender, PictureBox).Name
        Try
            Select Case s
                Case picBack.Name
                    If picBack.Enabled Then
                        picBack.Image = My.Resources.Back
                    Else
                        picBack.Image = My.Resources.DisableBack
                    End If
                Case picBackJump.Name
                    If picBackJump.Enabled Then
                        picBackJump.Image = My.Resources.BackJump
                    Else
                        picBackJump.Image = My.Resources.DisableBackJump
                    End If
                Case picNext.Name
                    If picNext.Enabled Then
                        picNext.Image = My.Resources._Next
                    Else
                        picNext.Image = My.Resources.DisableNext
                    End If
                Case picNextJump.Name
                    If picNextJump.Enabled Then
                        picNextJump.Image = My.Resources.NextJump
                    Else
                        picNextJump.Image = My.Resources.DisableNextJump
                    End If
                Case picPause.Name
                    If picPause.Enabled Then
                        picPause.Image = My.Resources.Pause
                    Else
                        picPause.Image = My.Resources.DisablePause
                    End If
                Case picPlay.Name
                    If picPlay.Enabled Then
                        picPlay.Image = My.Resources.StartPlay
                    Else
                        picPlay.Image = My.Resources.DisablePlay_32
                    End If
                Case picStop.Name
                    If picStop.Enabled Then
                        picStop.Image = My.Resources.StopPlay
                    Else
                        picStop.Image = My.Resources.DisableStop_32
                    End If
                Case Else
            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Plays a specific index in the current collection
    ''' </summary>
    ''' <param name="index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Play(Optional ByVal index As Integer = 0) As Boolean

        ' With an empty list nothing is played; an index outside arPl throws inside arPl(index),
        ' is caught and shown, and the function still returns True.
        Try
            If arPl.Count > 0 Then
                Return Play(arPl(index))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Plays the given item to the audio device, and fires an event that playing occured
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Play(ByRef item As clsPlayListRecord) As Boolean
        Try
            Try
                ' Raised before m_nIndex moves so listeners receive the outgoing item; it fires
                ' even if the new item then fails its checks.
                If m_nIndex < arPl.Count Then RaiseEvent OnStopPlaying(arPl.Item(m_nIndex).m_sGuid, arPl.Item(m_nIndex).m_sPath)
            Catch ex As Exception
            End Try


            ' When the check fails, neither m_nIndex nor the player's file changes, so the
            ' previous item stays current.
            If clsFileInfo.GetCheckedPath(item.m_sPath, sArchiveServerName) Then
                If m_playlog Is Nothing Then m_playlog = New clsPlayedLog


                ' Playback starts only if AddLog returns True. m_nIndex is set before FileName and
                ' Play because the PlayStateChange handler reads it to refresh the list row and
                ' enable the Back and Next buttons.
                If m_playlog.AddLog(iUserId, item.m_sGuid, False, clsPlayedLog.CallInfoActionType.Play, Nothing) Then
                    m_nIndex = item.m_nIndex - 1
                    AxMediaPlayer1.FileName = item.m_sPath
                    RaiseEvent OnStartPlaying(item.m_sGuid, item.m_sPath)
                    AxMediaPlayer1.Play()
                End If
            Else

                MsgBox("File Name dose not exist ore access denied." & vbCrLf & item.m_sPath, MsgBoxStyle.Critical)
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & " in playing " & item.m_sPath)
        End Try
        ' Returns True on every path, whether or not playback started.
        Return True
    End Function



    Private Sub picPlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPlaylist.Click

        PlayListForm.Show()
        PlayListForm.WindowState = FormWindowState.Normal
        PlayListForm.Activate()


    End Sub

    Private Sub picMute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMute.Click
        Try
            ' The Tag serves as the toggle state: Nothing means sound is on, "Mute" means muted,
            ' and the volume bar is disabled while muted.
            If picMute.Tag Is Nothing Then
                Try
                    AxMediaPlayer1.Mute = True
                Catch ex As Exception

                End Try
                picMute.Image = My.Resources.VoiceOff
                picMute.Tag = "Mute"
                tbVolume.Enabled = False
            Else
                Try
                    AxMediaPlayer1.Mute = False
                Catch ex As Exception

                End Try
                tbVolume.Enabled = True
                picMute.Image = My.Resources.VoiceOn
                picMute.Tag = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub picPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPlay.Click
        Try

            AxMediaPlayer1.Play()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Back is disabled on the first item and Next on the last; with three items and m_nIndex 2, 2
    ''' + 1 &gt;= 3 disables Next.
    ''' </summary>
    Private Sub AxMediaPlayer1_PlayStateChange(ByVal sender As System.Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_PlayStateChangeEvent) Handles AxMediaPlayer1.PlayStateChange
        Select Case e.newState
            Case MPPlayStateConstants.mpPlaying
                picPlay.Enabled = False
                picPause.Enabled = True
                picStop.Enabled = True
                picNextJump.Enabled = True
                picBackJump.Enabled = True
                If m_nIndex <= 0 Then
                    picBack.Enabled = False
                Else
                    picBack.Enabled = True
                End If
                If arPl IsNot Nothing AndAlso m_nIndex + 1 >= arPl.Count Then
                    picNext.Enabled = False
                Else
                    picNext.Enabled = True
                End If

                Try
                    ' Duration is in fractional seconds while the track bar takes whole numbers,
                    ' so 125.7 gives a maximum of 125.
                    tbPos.Maximum = Math.Floor(AxMediaPlayer1.Duration)
                Catch ex As Exception

                End Try
                Try
                    PlayListForm.RefreshPlayingItem(m_nIndex)
                Catch ex As Exception

                End Try

            Case MPPlayStateConstants.mpPaused
                picPlay.Enabled = True
                picPause.Enabled = False
                picStop.Enabled = True
            Case MPPlayStateConstants.mpStopped
                picPlay.Enabled = True
                picPause.Enabled = False
                picStop.Enabled = False
                picNextJump.Enabled = True
                picBackJump.Enabled = True

                If m_nIndex <= 0 Then
                    picBack.Enabled = False
                Else
                    picBack.Enabled = True
                End If
                If m_nIndex + 1 >= arPl.Count Then
                    picNext.Enabled = False
                Else
                    picNext.Enabled = True
                End If
            Case MPPlayStateConstants.mpClosed
                picPlay.Enabled = True
                picPause.Enabled = False
                picStop.Enabled = False
                picNextJump.Enabled = True
                picBackJump.Enabled = True
                If m_nIndex <= 0 Then
                    picBack.Enabled = False
                Else
                    picBack.Enabled = True
                End If
                If m_nIndex + 1 >= arPl.Count Then
                    picNext.Enabled = False
                Else
                    picNext.Enabled = True
                End If

        End Select
    End Sub

    Private Sub tbVolume_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVolume.Scroll
        Try

            AxMediaPlayer1.Volume = tbVolume.Value

        Catch ex As Exception
        End Try
    End Sub


    Private Sub picPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPause.Click
        Try

            AxMediaPlayer1.Pause()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub picStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStop.Click
        Try

            AxMediaPlayer1.Stop()
            ' Rewinding after Stop makes the next Play start from the beginning.
            AxMediaPlayer1.CurrentPosition = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub picNextJump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNextJump.Click
        Try
            ' Moves forward by the seconds in nudSec, for example from 30 to 35 with a value of 5;
            ' errors from the player, such as a position past the end, are swallowed.
            AxMediaPlayer1.CurrentPosition += Convert.ToDouble(nudSec.Value)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub picBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBack.Click
        Try
            ' After Play moves m_nIndex back by one, m_nIndex + 1 refers to the item that was
            ' playing before the click; any exception here is swallowed.
            Play(m_nIndex - 1)
            RaiseEvent OnStopPlaying(arPl.Item(m_nIndex + 1).m_sGuid, arPl.Item(m_nIndex + 1).m_sPath)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            ' After Play moves m_nIndex forward by one, m_nIndex - 1 refers to the item that was
            ' playing before the click.
            Play(m_nIndex + 1)

            RaiseEvent OnStopPlaying(arPl.Item(m_nIndex - 1).m_sGuid, arPl.Item(m_nIndex - 1).m_sPath)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub picBackJump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackJump.Click
        Try
            AxMediaPlayer1.CurrentPosition -= Convert.ToDouble(nudSec.Value)

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The position is floored and compared with the track bar range because setting Value outside
    ''' Minimum..Maximum throws; with a maximum of 125, a position of 125.9 becomes 125 and is
    ''' accepted.
    ''' </summary>
    Private Sub timerPos_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerPos.Tick
        Try
            dPosition = Math.Floor(AxMediaPlayer1.CurrentPosition)
            If (dPosition >= tbPos.Minimum) AndAlso (dPosition <= tbPos.Maximum) Then
                tbPos.Value = dPosition
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Field used only by the timer tick to hold the floored position.
    ''' </summary>
    Dim dPosition As Double

    Private Sub tbPos_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPos.Scroll
        Try
            ' Dragging the bar seeks the player to that whole second.
            AxMediaPlayer1.CurrentPosition = tbPos.Value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AxMediaPlayer1_EndOfStream(ByVal sender As System.Object, ByVal e As System.Object) Handles AxMediaPlayer1.EndOfStream
        Try
            ' Moves on while items remain: with three items, m_nIndex 1 advances to 2, while at
            ' m_nIndex 2 playback ends and OnStopPlaying is raised for the last item.
            If (m_nIndex + 1) < arPl.Count Then
                picNext_Click(Me, Nothing)
                Exit Sub
            End If
            Try
                If arPl.Count > m_nIndex Then
                    RaiseEvent OnStopPlaying(arPl.Item(m_nIndex).m_sGuid, arPl.Item(m_nIndex).m_sPath)

                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
        End Try
    End Sub

End Class
