Imports NorvivexSecurityManager
Imports NorvivexCoDataBaseManagement
Imports System.Data.SqlClient
Public Class NorvivexMediaPlayerUC2
    Private m_sql As clsSQLConnection
    Private m_con As SqlConnection
    Private da As SqlDataAdapter
    Private command As SqlCommand
    Private m_playlog As clsPlayedLog
    Public arPl As Collections.ObjectModel.Collection(Of clsPlayListRecord)
    Private m_nIndex As Integer = 0
    Public m_User As clsSecurityManager
    Dim m_playlistform As frmPlayList
    Private m_MelveRo As clsMelveRo = New clsMelveRo
    Public Event OnStartPlaying(ByVal sCallId As String, ByVal sPath As String)
    Public Event OnStopPlaying(ByVal sCallId As String, ByVal sPath As String)

    Public Event OnWantPlay()

    Public Sub New()
        InitializeComponent()
        da = New SqlDataAdapter
        command = New SqlCommand
        arPl = New Collections.ObjectModel.Collection(Of clsPlayListRecord)
    End Sub

    Public Property PlayListForm() As frmPlayList
        Get
            If m_playlistform Is Nothing OrElse m_playlistform.IsDisposed = True Then

                m_playlistform = New frmPlayList(Me)

            End If
            Return m_playlistform
        End Get
        Set(ByVal value As frmPlayList)
            m_playlistform = value
        End Set
    End Property

    Private dPosition As Double
    Private Sub NorvivexMediaPlayerUC2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitMediaplayer()
    End Sub


    Sub InitMediaplayer()
        Try
            Try
                Me.AxMediaPlayer1.URL = Application.StartupPath & "\start.wav"
                Me.AxMediaPlayer1.Ctlcontrols.play()
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub
    Public Property Volume() As Integer
        Get
            Dim nV As Integer = 0
            Try
                nV = Me.AxMediaPlayer1.Ctlcontrols.Volume
            Catch ex As Exception
                nV = 0
            End Try
            Return nV
        End Get
        Set(ByVal value As Integer)
            Try
                Me.AxMediaPlayer1.Ctlcontrols.Volume = value
            Catch ex As Exception

            End Try
            tbVolume.Value = value
        End Set
    End Property


    Public Sub Init(ByVal sConnectionString As String, ByVal iUserId As Integer, ByVal sPassword As String, ByVal sQuery As String)
        Try
            If NorvivexMediaPlayerUC.m_tb Is Nothing Then NorvivexMediaPlayerUC.m_tb = New DataTable
            NorvivexMediaPlayerUC.m_tb.Clear()
            clsSQLConnection.sConnectionString = sConnectionString
            m_MelveRo.Init(sConnectionString, iUserId, sPassword, sQuery)
            If m_sql Is Nothing Then m_sql = New clsSQLConnection
            m_User = New clsSecurityManager
            m_User.InitUsers(iUserId)

            Dim sQ As String = sQuery.Split("|")(0)
            NorvivexMediaPlayerUC.sTBName = sQuery.Split("|")(1)
            sQuery = sQ
            Dim sSelectQuery As String = "Select i.CallId as CallId," &
            " l.[DBFolderName] + l.[ArchiveFolderName]+ '\'+  r.[servername]  +  '\' + 'card'  + ltrim(str(l.CardNum)) + 'channel' + ltrim(str(l.ChannelNum)) + '\' +  i.[FileName] +  CASE i.SaveType WHEN 0 THEN '.BIN' " &
            "  WHEN 1 THEN '.BIN' WHEN 5 THEN '.tls' WHEN 6 THEN '.MP3'  ELSE '.WAV' END as Path , " &
            " i.IsMark as  IsMark,i.PlayLock as PlayLock " &
            " From " & NorvivexMediaPlayerUC.sTBName & " i" &
             " inner join OfflineLocation l on i.LocationID = l.LocationID" &
             " inner join OfflineRecordServers r on r.ServerId = i.RecordServerID" &
             " inner join OfflineChannel ch on ch.ChannelID = i.ChannelID" &
             " Where i.CallId in (" & sQuery & " ) "
            arPl.Clear()
            NorvivexMediaPlayerUC.iUserId = iUserId
            command.CommandText = sSelectQuery
            command.Connection = m_sql.SimpleConnectToDB(m_con)
            da.SelectCommand = command
            da.Fill(NorvivexMediaPlayerUC.m_tb)
            If NorvivexMediaPlayerUC.m_tb.Rows.Count = 0 Then

                MsgBox("No Result in the query")
                Exit Sub
            End If

            Dim pli As clsPlayListRecord = Nothing
            Dim sPath As String = ""
            Dim bIsLock As Boolean = False
            Dim bIsMark As Boolean = False
            PlayListForm.lvPlayList.Items.Clear()
            clsFileInfo.m_sServerName = NorvivexMediaPlayerUC.sArchiveServerName
            For i As Integer = 0 To NorvivexMediaPlayerUC.m_tb.Rows.Count - 1
                sPath = clsFileInfo.GetFilePath(NorvivexMediaPlayerUC.m_tb.Rows(i).Item(1).ToString)
                bIsLock = False : bIsMark = False
                If Not IsDBNull(NorvivexMediaPlayerUC.m_tb.Rows(i).Item("PlayLock")) Then bIsLock = (NorvivexMediaPlayerUC.m_tb.Rows(i).Item("PlayLock") = "1")
                If Not IsDBNull(NorvivexMediaPlayerUC.m_tb.Rows(i).Item("IsMark")) Then bIsMark = NorvivexMediaPlayerUC.m_tb.Rows(i).Item("IsMark") = "1"
                pli = New clsPlayListRecord(NorvivexMediaPlayerUC.m_tb.Rows(i).Item(0).ToString, sPath, bIsMark, bIsLock, Nothing, i + 1)

                arPl.Add(pli)
                Dim s As String = System.IO.Path.GetFileName(pli.m_sPath)
                Dim oItem As New ListViewItem(s, 0)
                oItem.Tag = pli
                PlayListForm.lvPlayList.Items.Add(oItem)
            Next
            Play()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    Public Sub Init(ByVal sConnectionString As String,
                            ByVal iUserId As Integer, ByVal sPassword As String,
                            ByRef sel As DataGridViewSelectedRowCollection,
                            ByRef row As DataRow(),
                            ByVal sPathColName As String,
                            ByVal ftpUserName As String, ByVal ftpPassword As String
                            )
        Try
            Try
                If m_nIndex < arPl.Count Then
                    RaiseEvent OnStopPlaying(arPl(m_nIndex).m_sGuid, arPl(m_nIndex).m_sPath)
                End If

            Catch ex As Exception

            End Try


            clsSQLConnection.sConnectionString = sConnectionString
            m_MelveRo.Init(sConnectionString, iUserId, sPassword, NorvivexMediaPlayerUC.sQuery)
            NorvivexMediaPlayerUC.ftpPassword = ftpPassword
            NorvivexMediaPlayerUC.ftpUserName = ftpUserName

            If m_sql Is Nothing Then m_sql = New clsSQLConnection
            m_User = New clsSecurityManager
            m_User.InitUsers(iUserId)

            arPl.Clear()
            NorvivexMediaPlayerUC.iUserId = iUserId

            command.Connection = m_sql.SimpleConnectToDB(m_con)


            Dim pli As clsPlayListRecord = Nothing
            Dim sPath As String = ""

            PlayListForm.lvPlayList.Items.Clear()
            clsFileInfo.m_sServerName = NorvivexMediaPlayerUC.sArchiveServerName
            For i As Integer = sel.Count - 1 To 0 Step -1
                sPath = clsFileInfo.GetFilePath(row(sel(i).Index)(sPathColName).ToString)

                Try
                    If Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(sPath)) Then
                        Dim l() As String = sPath.Split("\")
                        Dim sFolder As String = ""
                        For t As Integer = 0 To l.Length - 4
                            sFolder &= l(t) & "\"
                        Next
                        If My.Computer.FileSystem.DirectoryExists(sFolder) Then
                            sPath = sFolder & System.IO.Path.GetFileName(sPath)
                        End If
                    End If
                Catch ex As Exception

                End Try

                pli = New clsPlayListRecord(row(sel(i).Index)(0).ToString, sPath,
                           False, False, Nothing, sel.Count - i)
                arPl.Add(pli)
                Dim s As String = System.IO.Path.GetFileName(pli.m_sPath)
                Dim oItem As New ListViewItem(s, 0)
                oItem.Tag = pli
                PlayListForm.lvPlayList.Items.Add(oItem)
            Next
            Play()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub



    Private Sub picPlay_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picStop.EnabledChanged, picPlay.EnabledChanged, picPause.EnabledChanged, picNextJump.EnabledChanged, picNext.EnabledChanged, picBackJump.EnabledChanged, picBack.EnabledChanged
        Dim sN As String = CType(sender, PictureBox).Name
        Try
            Select Case sN
                Case picBack.Name
                    If picBack.Enabled Then
                        Me.picBack.Image = My.Resources.Back
                    Else
                        Me.picBack.Image = My.Resources.DisableBack
                    End If
                Case picBackJump.Name
                    If picBackJump.Enabled Then
                        Me.picBackJump.Image = My.Resources.BackJump
                    Else
                        Me.picBackJump.Image = My.Resources.DisableBackJump
                    End If
                Case picNext.Name
                    If picNext.Enabled Then
                        Me.picNext.Image = My.Resources._Next
                    Else
                        Me.picNext.Image = My.Resources.DisableNext
                    End If

                Case picNextJump.Name
                    If picNextJump.Enabled Then
                        Me.picNextJump.Image = My.Resources.NextJump
                    Else
                        Me.picNextJump.Image = My.Resources.DisableNextJump
                    End If
                Case picPause.Name
                    If picPause.Enabled Then
                        Me.picPause.Image = My.Resources.Pause
                    Else
                        Me.picPause.Image = My.Resources.DisablePause
                    End If
                Case picPlay.Name
                    If picPlay.Enabled Then
                        Me.picPlay.Image = My.Resources.StartPlay
                    Else
                        Me.picPlay.Image = My.Resources.DisablePlay_32
                    End If
                Case picStop.Name
                    If picStop.Enabled Then
                        Me.picStop.Image = My.Resources.StopPlay
                    Else
                        Me.picStop.Image = My.Resources.DisableStop_32
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub


    Function Play(Optional ByVal index As Integer = 0) As Boolean
        Try
            If arPl.Count > 0 Then Return Play(arPl(index))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return True
    End Function
    Function Play(ByRef item As clsPlayListRecord) As Boolean
        Try
            Try
                If m_nIndex < arPl.Count Then
                    RaiseEvent OnStopPlaying(arPl(m_nIndex).m_sGuid, arPl(m_nIndex).m_sPath)
                End If

            Catch ex As Exception

            End Try
            If clsFileInfo.GetCheckedPath(item.m_sPath, NorvivexMediaPlayerUC.sArchiveServerName) Then
                If m_playlog Is Nothing Then m_playlog = New clsPlayedLog
                If m_playlog.AddLog(NorvivexMediaPlayerUC.iUserId, item.m_sGuid) Then
                    Try
                        Me.AxMediaPlayer1.Ctlcontrols.stop()
                        Me.AxMediaPlayer1.close()
                        Application.DoEvents()
                        Application.DoEvents()
                    Catch ex As Exception

                    End Try
                    m_nIndex = item.m_nIndex - 1
                    RaiseEvent OnStartPlaying(item.m_sGuid, item.m_sPath)
                    Me.AxMediaPlayer1.URL = item.m_sPath
                    Me.AxMediaPlayer1.Ctlcontrols.play()
                End If
            Else
                MsgBox("File Name dose not exist ore access denied." & vbCrLf & item.m_sPath, MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & " in playing " & item.m_sPath)
        End Try

        Return True
    End Function

    Private Sub picPlaylist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPlaylist.Click
        PlayListForm.Show()
        PlayListForm.WindowState = FormWindowState.Normal
        PlayListForm.Activate()
    End Sub



    Private Sub picMute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMute.Click
        Try
            If picMute.Tag Is Nothing Then
                Try
                    Me.AxMediaPlayer1.Ctlcontrols.Mute = True
                Catch ex As Exception

                End Try

                Me.picMute.Image = My.Resources.VoiceOff
                Me.picMute.Tag = "Mute"
                Me.tbVolume.Enabled = False
            Else
                Try
                    Me.AxMediaPlayer1.Ctlcontrols.Mute = False
                Catch ex As Exception

                End Try

                Me.tbVolume.Enabled = True
                Me.picMute.Image = My.Resources.VoiceOn
                Me.picMute.Tag = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub picPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPlay.Click
        RaiseEvent OnWantPlay()


    End Sub

    Private Sub tbVolume_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVolume.Scroll
        Try
            Me.AxMediaPlayer1.Ctlcontrols.Volume = Me.tbVolume.Value
        Catch ex As Exception

        End Try

    End Sub


    Private Sub picPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picPause.Click
        Try
            Me.AxMediaPlayer1.Ctlcontrols.pause()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub picStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStop.Click

        Try
            Me.AxMediaPlayer1.Ctlcontrols.stop()
            Me.AxMediaPlayer1.Ctlcontrols.currentPosition = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub picNextJump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNextJump.Click
        Try
            With Me.AxMediaPlayer1.Ctlcontrols
                .currentPosition = .currentPosition + nudSec.Value
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub picBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBack.Click

        Try

            Play(m_nIndex - 1)
            RaiseEvent OnStopPlaying(arPl(m_nIndex + 1).m_sGuid, arPl(m_nIndex + 1).m_sPath)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            Play(m_nIndex + 1)
            RaiseEvent OnStopPlaying(arPl(m_nIndex - 1).m_sGuid, arPl(m_nIndex - 1).m_sPath)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub picBackJump_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackJump.Click
        Try
            With Me.AxMediaPlayer1.Ctlcontrols
                .currentPosition = .currentPosition - nudSec.Value
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub timerPos_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerPos.Tick
        Try
            dPosition = Math.Floor(Me.AxMediaPlayer1.Ctlcontrols.currentPosition)
            If dPosition >= Me.tbPos.Minimum AndAlso dPosition <= Me.tbPos.Maximum Then
                Me.tbPos.Value = dPosition
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tbPos_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbPos.Scroll
        Try
            Me.AxMediaPlayer1.Ctlcontrols.currentPosition = Me.tbPos.Value
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AxMediaPlayer1_EndOfStream(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_EndOfStreamEvent) Handles AxMediaPlayer1.EndOfStream
        Try
            Me.AxMediaPlayer1.close()
            Me.AxMediaPlayer1.Ctlcontrols.stop()
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
            If m_nIndex + 1 < arPl.Count Then
                picNext_Click(Me, Nothing)


            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AxMediaPlayer1_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles AxMediaPlayer1.PlayStateChange
        Select Case e.newState
            Case 3
                Me.picPlay.Enabled = False
                Me.picPause.Enabled = True
                Me.picStop.Enabled = True
                Me.picNextJump.Enabled = True
                Me.picBackJump.Enabled = True
                If m_nIndex <= 0 Then
                    Me.picBack.Enabled = False
                Else
                    Me.picBack.Enabled = True
                End If
                If arPl IsNot Nothing AndAlso m_nIndex + 1 >= arPl.Count Then
                    Me.picNext.Enabled = False
                Else

                    Me.picNext.Enabled = True
                End If
                Try
                    tbPos.Maximum = Math.Floor(Me.AxMediaPlayer1.Ctlcontrols.currentItem.duration)
                Catch ex As Exception

                End Try
                Try
                    PlayListForm.RefreshPlayingItem(m_nIndex)
                Catch ex As Exception

                End Try

            Case 2
                Me.picPlay.Enabled = True
                Me.picPause.Enabled = False
                Me.picStop.Enabled = True

            Case 1
                Me.picPlay.Enabled = True
                Me.picPause.Enabled = False
                Me.picStop.Enabled = False
                Me.picNextJump.Enabled = True
                Me.picBackJump.Enabled = True
                If m_nIndex <= 0 Then
                    Me.picBack.Enabled = False
                Else
                    Me.picBack.Enabled = True
                End If
                If m_nIndex + 1 >= arPl.Count Then
                    Me.picNext.Enabled = False
                Else
                    Me.picNext.Enabled = True
                End If
                Try
                    If arPl.Count > m_nIndex Then
                        RaiseEvent OnStopPlaying(arPl(m_nIndex).m_sGuid, arPl(m_nIndex).m_sPath)
                    End If
                Catch ex As Exception

                End Try

            Case 8
                Timer1.Enabled = True
        End Select
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        AxMediaPlayer1_EndOfStream(Me, Nothing)
    End Sub
End Class
