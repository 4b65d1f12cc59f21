' Example host for the embeddable player controls, as the recorder's archive viewer embeds them:
' a grid of calls made from the audio files on the command line, all selected in order and handed
' to the control's grid Init. Given a "select ...|table" argument, the control's query Init instead.
'   Host.exe [--uc] file.wav ...     NorvivexMediaPlayerUC2, or NorvivexMediaPlayerUC with --uc
'   Host.exe [--uc] "select ...|table"
Public Class HostForm
    Inherits Form

    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AllowUserToAddRows = False, .ReadOnly = True}
    Friend ReadOnly Player As Control
    Private ReadOnly m_tb As New DataTable
    Private ReadOnly m_sConnection As String
    Private ReadOnly m_sQuery As String

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New HostForm(args, Configuration.ConfigurationManager.AppSettings("ConnectionString")))
    End Sub

    Public Sub New(ByVal args() As String, ByVal sConnection As String)
        m_sConnection = sConnection
        m_tb.Columns.Add("CallId")
        m_tb.Columns.Add("Path")
        For Each s As String In args.Where(Function(a) a <> "--uc")
            If s.Contains("|") Then m_sQuery = s Else m_tb.Rows.Add(Guid.NewGuid().ToString(), s)
        Next
        If args.Contains("--uc") Then
            Dim uc As New NorvivexMediaPlayerUC
            AddHandler uc.OnStartPlaying, AddressOf Started
            AddHandler uc.OnStopPlaying, AddressOf Stopped
            AddHandler uc.OnWantPlay, AddressOf WantPlay
            Player = uc
        Else
            Dim uc As New NorvivexMediaPlayerUC2
            AddHandler uc.OnStartPlaying, AddressOf Started
            AddHandler uc.OnStopPlaying, AddressOf Stopped
            AddHandler uc.OnWantPlay, AddressOf WantPlay
            Player = uc
        End If
        Player.Dock = DockStyle.Bottom
        Text = "MelveRo host example"
        Width = 700
        Height = 400
        Controls.Add(Grid)
        Controls.Add(Player)
        Grid.DataSource = m_tb
    End Sub

    Private Sub Started(ByVal sCallId As String, ByVal sPath As String)
        Console.WriteLine("OnStartPlaying " & sCallId & " " & sPath)
    End Sub

    Private Sub Stopped(ByVal sCallId As String, ByVal sPath As String)
        Console.WriteLine("OnStopPlaying " & sCallId & " " & sPath)
    End Sub

    Private Sub WantPlay()
        Console.WriteLine("OnWantPlay")
    End Sub

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        Dim p As Object = Player
        If m_sQuery IsNot Nothing Then
            p.Init(m_sConnection, 1, "", m_sQuery)
            Return
        End If
        Grid.ClearSelection()
        For Each r As DataGridViewRow In Grid.Rows
            r.Selected = True
        Next
        p.Init(m_sConnection, 1, "", Grid.SelectedRows, m_tb.Select(), "Path", "", "")
    End Sub
End Class
